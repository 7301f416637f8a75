namespace Lifespan
{
    partial class CustomFilter_Modify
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomFilter_Modify));
            this.FilterType = new System.Windows.Forms.ComboBox();
            this.lblFilterType = new System.Windows.Forms.Label();
            this.Cancel = new System.Windows.Forms.Button();
            this.Ok = new System.Windows.Forms.Button();
            this.dynamicTabControl1 = new Lifespan.Custom_Controls.DynamicTabControl();
            this.tabPageConventional = new System.Windows.Forms.TabPage();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.FilterValueListView = new DynamicListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.PickFromList = new System.Windows.Forms.CheckBox();
            this.FilterValueTextBox = new System.Windows.Forms.TextBox();
            this.FilterCondition = new System.Windows.Forms.ComboBox();
            this.FilterDataSet = new System.Windows.Forms.ComboBox();
            this.FilterFieldListView = new DynamicListView();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.FilterOperator = new System.Windows.Forms.ComboBox();
            this.tabPageRawSql = new System.Windows.Forms.TabPage();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.RawHumanQuery = new System.Windows.Forms.TextBox();
            this.RawSqlQuery = new System.Windows.Forms.TextBox();
            this.dynamicTabControl1.SuspendLayout();
            this.tabPageConventional.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.tabPageRawSql.SuspendLayout();
            this.SuspendLayout();
            // 
            // FilterType
            // 
            this.FilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.FilterType.ForeColor = System.Drawing.Color.Blue;
            this.FilterType.FormattingEnabled = true;
            this.FilterType.Items.AddRange(new object[] {
            "Conventional",
            "Raw SQL"});
            this.FilterType.Location = new System.Drawing.Point(71, 18);
            this.FilterType.Name = "FilterType";
            this.FilterType.Size = new System.Drawing.Size(152, 21);
            this.FilterType.TabIndex = 5;
            this.FilterType.Visible = false;
            this.FilterType.SelectedIndexChanged += new System.EventHandler(this.FilterType_SelectedIndexChanged);
            // 
            // lblFilterType
            // 
            this.lblFilterType.AutoSize = true;
            this.lblFilterType.ForeColor = System.Drawing.Color.Black;
            this.lblFilterType.Location = new System.Drawing.Point(9, 21);
            this.lblFilterType.Name = "lblFilterType";
            this.lblFilterType.Size = new System.Drawing.Size(56, 13);
            this.lblFilterType.TabIndex = 6;
            this.lblFilterType.Text = "Filter Type";
            this.lblFilterType.Visible = false;
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(829, 528);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(75, 41);
            this.Cancel.TabIndex = 9;
            this.Cancel.Text = "Cancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
            // 
            // Ok
            // 
            this.Ok.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Ok.Location = new System.Drawing.Point(749, 528);
            this.Ok.Name = "Ok";
            this.Ok.Size = new System.Drawing.Size(74, 41);
            this.Ok.TabIndex = 8;
            this.Ok.Text = "OK";
            this.Ok.UseVisualStyleBackColor = true;
            this.Ok.Click += new System.EventHandler(this.Ok_Click);
            // 
            // dynamicTabControl1
            // 
            this.dynamicTabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dynamicTabControl1.Controls.Add(this.tabPageConventional);
            this.dynamicTabControl1.Controls.Add(this.tabPageRawSql);
            this.dynamicTabControl1.Location = new System.Drawing.Point(12, 58);
            this.dynamicTabControl1.Name = "dynamicTabControl1";
            this.dynamicTabControl1.SelectedIndex = 0;
            this.dynamicTabControl1.Size = new System.Drawing.Size(892, 455);
            this.dynamicTabControl1.TabIndex = 7;
            // 
            // tabPageConventional
            // 
            this.tabPageConventional.Controls.Add(this.tableLayoutPanel1);
            this.tabPageConventional.Location = new System.Drawing.Point(4, 22);
            this.tabPageConventional.Name = "tabPageConventional";
            this.tabPageConventional.Padding = new System.Windows.Forms.Padding(3);
            this.tabPageConventional.Size = new System.Drawing.Size(884, 429);
            this.tabPageConventional.TabIndex = 0;
            this.tabPageConventional.Text = "Conventional";
            this.tabPageConventional.UseVisualStyleBackColor = true;
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 5;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.70325F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.25538F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.29912F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.74225F));
            this.tableLayoutPanel1.Controls.Add(this.FilterValueListView, 4, 3);
            this.tableLayoutPanel1.Controls.Add(this.label3, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.label4, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.label5, 3, 0);
            this.tableLayoutPanel1.Controls.Add(this.label6, 4, 0);
            this.tableLayoutPanel1.Controls.Add(this.PickFromList, 4, 1);
            this.tableLayoutPanel1.Controls.Add(this.FilterValueTextBox, 4, 2);
            this.tableLayoutPanel1.Controls.Add(this.FilterCondition, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.FilterDataSet, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.FilterFieldListView, 2, 1);
            this.tableLayoutPanel1.Controls.Add(this.FilterOperator, 3, 1);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(3, 3);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 5;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(878, 423);
            this.tableLayoutPanel1.TabIndex = 1;
            // 
            // FilterValueListView
            // 
            this.FilterValueListView.CheckBoxes = true;
            this.FilterValueListView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1});
            this.FilterValueListView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FilterValueListView.Enabled = false;
            this.FilterValueListView.FullRowSelect = true;
            this.FilterValueListView.GridLines = true;
            this.FilterValueListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.FilterValueListView.Location = new System.Drawing.Point(562, 76);
            this.FilterValueListView.MultiSelect = false;
            this.FilterValueListView.Name = "FilterValueListView";
            this.FilterValueListView.OwnerDraw = true;
            this.tableLayoutPanel1.SetRowSpan(this.FilterValueListView, 2);
            this.FilterValueListView.ShowColumnCheckBox = false;
            this.FilterValueListView.Size = new System.Drawing.Size(313, 345);
            this.FilterValueListView.TabIndex = 8;
            this.FilterValueListView.UseCompatibleStateImageBehavior = false;
            this.FilterValueListView.View = System.Windows.Forms.View.Details;
            this.FilterValueListView.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.FilterValueListView_RetrieveVirtualItem);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "";
            this.columnHeader1.Width = 305;
            // 
            // label3
            // 
            this.label3.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label3.ForeColor = System.Drawing.Color.Blue;
            this.label3.Location = new System.Drawing.Point(63, 3);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(44, 13);
            this.label3.TabIndex = 9;
            this.label3.Text = "Dataset";
            // 
            // label4
            // 
            this.label4.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label4.ForeColor = System.Drawing.Color.Blue;
            this.label4.Location = new System.Drawing.Point(207, 3);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(29, 13);
            this.label4.TabIndex = 10;
            this.label4.Text = "Field";
            // 
            // label5
            // 
            this.label5.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label5.ForeColor = System.Drawing.Color.Blue;
            this.label5.Location = new System.Drawing.Point(462, 3);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(51, 13);
            this.label5.TabIndex = 11;
            this.label5.Text = "Condition";
            // 
            // label6
            // 
            this.label6.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label6.ForeColor = System.Drawing.Color.Blue;
            this.label6.Location = new System.Drawing.Point(562, 3);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(45, 13);
            this.label6.TabIndex = 12;
            this.label6.Text = "Value(s)";
            // 
            // PickFromList
            // 
            this.PickFromList.AutoSize = true;
            this.PickFromList.ForeColor = System.Drawing.Color.DarkBlue;
            this.PickFromList.Location = new System.Drawing.Point(562, 23);
            this.PickFromList.Name = "PickFromList";
            this.PickFromList.Size = new System.Drawing.Size(85, 17);
            this.PickFromList.TabIndex = 13;
            this.PickFromList.Text = "Pick from list";
            this.PickFromList.UseVisualStyleBackColor = true;
            this.PickFromList.CheckedChanged += new System.EventHandler(this.PickFromList_CheckedChanged);
            // 
            // FilterValueTextBox
            // 
            this.FilterValueTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterValueTextBox.Location = new System.Drawing.Point(562, 50);
            this.FilterValueTextBox.Name = "FilterValueTextBox";
            this.FilterValueTextBox.Size = new System.Drawing.Size(313, 20);
            this.FilterValueTextBox.TabIndex = 14;
            this.FilterValueTextBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.FilterValueTextBox_KeyDown);
            // 
            // FilterCondition
            // 
            this.FilterCondition.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.FilterCondition.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FilterCondition.ForeColor = System.Drawing.Color.Red;
            this.FilterCondition.FormattingEnabled = true;
            this.FilterCondition.Location = new System.Drawing.Point(3, 23);
            this.FilterCondition.Name = "FilterCondition";
            this.FilterCondition.Size = new System.Drawing.Size(54, 21);
            this.FilterCondition.Sorted = true;
            this.FilterCondition.TabIndex = 0;
            // 
            // FilterDataSet
            // 
            this.FilterDataSet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterDataSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.FilterDataSet.FormattingEnabled = true;
            this.FilterDataSet.Location = new System.Drawing.Point(60, 23);
            this.FilterDataSet.Margin = new System.Windows.Forms.Padding(0, 0, 1, 0);
            this.FilterDataSet.Name = "FilterDataSet";
            this.FilterDataSet.Size = new System.Drawing.Size(143, 21);
            this.FilterDataSet.Sorted = true;
            this.FilterDataSet.TabIndex = 1;
            this.FilterDataSet.SelectedIndexChanged += new System.EventHandler(this.FilterDataSet_SelectedIndexChanged);
            // 
            // FilterFieldListView
            // 
            this.FilterFieldListView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader2});
            this.FilterFieldListView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FilterFieldListView.FullRowSelect = true;
            this.FilterFieldListView.GridLines = true;
            this.FilterFieldListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.FilterFieldListView.HideSelection = false;
            this.FilterFieldListView.Location = new System.Drawing.Point(207, 23);
            this.FilterFieldListView.MultiSelect = false;
            this.FilterFieldListView.Name = "FilterFieldListView";
            this.FilterFieldListView.OwnerDraw = true;
            this.tableLayoutPanel1.SetRowSpan(this.FilterFieldListView, 4);
            this.FilterFieldListView.ShowColumnCheckBox = false;
            this.FilterFieldListView.Size = new System.Drawing.Size(249, 398);
            this.FilterFieldListView.TabIndex = 7;
            this.FilterFieldListView.UseCompatibleStateImageBehavior = false;
            this.FilterFieldListView.View = System.Windows.Forms.View.Details;
            this.FilterFieldListView.SelectedIndexChanged += new System.EventHandler(this.FilterFieldListView_SelectedIndexChanged);
            this.FilterFieldListView.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.FilterFieldListView_RetrieveVirtualItem);
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "";
            this.columnHeader2.Width = 242;
            // 
            // FilterOperator
            // 
            this.FilterOperator.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.FilterOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.FilterOperator.FormattingEnabled = true;
            this.FilterOperator.Location = new System.Drawing.Point(460, 23);
            this.FilterOperator.Margin = new System.Windows.Forms.Padding(1, 0, 1, 0);
            this.FilterOperator.Name = "FilterOperator";
            this.FilterOperator.Size = new System.Drawing.Size(98, 21);
            this.FilterOperator.TabIndex = 4;
            // 
            // tabPageRawSql
            // 
            this.tabPageRawSql.Controls.Add(this.label2);
            this.tabPageRawSql.Controls.Add(this.label1);
            this.tabPageRawSql.Controls.Add(this.RawHumanQuery);
            this.tabPageRawSql.Controls.Add(this.RawSqlQuery);
            this.tabPageRawSql.Location = new System.Drawing.Point(4, 22);
            this.tabPageRawSql.Name = "tabPageRawSql";
            this.tabPageRawSql.Padding = new System.Windows.Forms.Padding(3);
            this.tabPageRawSql.Size = new System.Drawing.Size(884, 429);
            this.tabPageRawSql.TabIndex = 1;
            this.tabPageRawSql.Text = "Raw SQL";
            this.tabPageRawSql.UseVisualStyleBackColor = true;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(14, 31);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(60, 13);
            this.label2.TabIndex = 3;
            this.label2.Text = "Description";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(14, 72);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(28, 13);
            this.label1.TabIndex = 2;
            this.label1.Text = "SQL";
            // 
            // RawHumanQuery
            // 
            this.RawHumanQuery.Enabled = false;
            this.RawHumanQuery.Location = new System.Drawing.Point(80, 28);
            this.RawHumanQuery.Name = "RawHumanQuery";
            this.RawHumanQuery.Size = new System.Drawing.Size(308, 20);
            this.RawHumanQuery.TabIndex = 1;
            // 
            // RawSqlQuery
            // 
            this.RawSqlQuery.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.RawSqlQuery.Enabled = false;
            this.RawSqlQuery.Location = new System.Drawing.Point(80, 69);
            this.RawSqlQuery.Multiline = true;
            this.RawSqlQuery.Name = "RawSqlQuery";
            this.RawSqlQuery.Size = new System.Drawing.Size(784, 187);
            this.RawSqlQuery.TabIndex = 0;
            // 
            // CustomFilter_Modify
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(916, 581);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.Ok);
            this.Controls.Add(this.dynamicTabControl1);
            this.Controls.Add(this.FilterType);
            this.Controls.Add(this.lblFilterType);
            this.HelpButton = true;
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(600, 500);
            this.Name = "CustomFilter_Modify";
            this.Text = "Custom Filter";
            this.Load += new System.EventHandler(this.CustomFilter_Modify_Load);
            this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.CustomFilter_Modify_HelpButtonClicked);
            this.Shown += new System.EventHandler(this.CustomFilter_Modify_Shown);
            this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.CustomFilter_Modify_HelpRequested);
            this.dynamicTabControl1.ResumeLayout(false);
            this.tabPageConventional.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.tabPageRawSql.ResumeLayout(false);
            this.tabPageRawSql.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ComboBox FilterType;
        private System.Windows.Forms.Label lblFilterType;
        private Lifespan.Custom_Controls.DynamicTabControl dynamicTabControl1;
        private System.Windows.Forms.TabPage tabPageConventional;
        private System.Windows.Forms.TabPage tabPageRawSql;
        private System.Windows.Forms.Button Cancel;
        private System.Windows.Forms.Button Ok;
        private System.Windows.Forms.TextBox RawSqlQuery;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox RawHumanQuery;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.ComboBox FilterDataSet;
        private System.Windows.Forms.ComboBox FilterOperator;
        private System.Windows.Forms.ComboBox FilterCondition;
        private DynamicListView FilterFieldListView;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private DynamicListView FilterValueListView;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.CheckBox PickFromList;
        private System.Windows.Forms.TextBox FilterValueTextBox;
    }
}

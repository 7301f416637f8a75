/*
 * Maintains the list of "Risk Protection" fire descriptions for one assessment type. The combo box
 * lists the types, and the list box shows the descriptions of the chosen type. Choosing a type
 * runs refreshListbox, which first links any unlinked descriptions to that type's fire assessment
 * and then reloads the list. New and Edit hand a FireDescription to a modify dialog that calls
 * refreshListbox back when it is done. Delete, Up and Down write through FireDAO and then refresh.
 * The fields types and protectors must stay index-aligned with the combo box and list box items,
 * because each handler turns a selected index straight into one of their entries.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Properties;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    public class FormFire_Protectors : Form
    {
        /// <summary>
        /// Designer container for the form's components, released in Dispose.
        /// </summary>
        private IContainer components;
        private ComboBox cboTypes;
        private Button btnClose;
        private Button btnPrintPreview;
        private DottedLine dottedLine2;
        private TableLayoutPanel tableLayoutPanel3;
        private ListBox lstActiveProtectors;
        private TableLayoutPanel tableLayoutPanel5;
        private TableLayoutPanel tableLayoutPanel9;
        private TableLayoutPanel tableLayoutPanel8;
        private Button btnDelete;
        private Button btnEdit;
        private Button btnNew;
        private TableLayoutPanel tableLayoutPanel6;
        private Button btnUp;
        private Button btnDown;
        private Label label1;

        protected override void Dispose(bool disposing)
        {
            if(disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the nested table layout and wires every event handler. Edit, Delete, Up and Down
        /// start disabled until the list box gets a selection. Layout is suspended while the tables
        /// are filled and resumed at the end, so sizing runs once.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof (FormFire_Protectors));
            cboTypes = new ComboBox();
            btnClose = new Button();
            btnPrintPreview = new Button();
            tableLayoutPanel3 = new TableLayoutPanel();
            tableLayoutPanel5 = new TableLayoutPanel();
            tableLayoutPanel9 = new TableLayoutPanel();
            tableLayoutPanel6 = new TableLayoutPanel();
            btnUp = new Button();
            btnDown = new Button();
            tableLayoutPanel8 = new TableLayoutPanel();
            btnDelete = new Button();
            btnEdit = new Button();
            btnNew = new Button();
            lstActiveProtectors = new ListBox();
            dottedLine2 = new DottedLine();
            label1 = new Label();
            tableLayoutPanel3.SuspendLayout();
            tableLayoutPanel5.SuspendLayout();
            tableLayoutPanel9.SuspendLayout();
            tableLayoutPanel6.SuspendLayout();
            tableLayoutPanel8.SuspendLayout();
            SuspendLayout();
            // 
            // cboTypes
            // 
            cboTypes.Anchor = ((AnchorStyles) ((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right));
            cboTypes.DropDownStyle = ComboBoxStyle.DropDownList;
            cboTypes.FormattingEnabled = true;
            cboTypes.Location = new System.Drawing.Point(101, 17);
            cboTypes.Name = "cboTypes";
            cboTypes.Size = new System.Drawing.Size(228, 21);
            cboTypes.TabIndex = 0;
            cboTypes.SelectedIndexChanged += cboTypes_SelectedIndexChanged;
            // 
            // btnClose
            // 
            btnClose.Anchor = ((AnchorStyles) (AnchorStyles.Bottom | AnchorStyles.Right));
            btnClose.Location = new System.Drawing.Point(253, 336);
            btnClose.Name = "btnClose";
            btnClose.Size = new System.Drawing.Size(74, 29);
            btnClose.TabIndex = 3;
            btnClose.Text = "&Close";
            btnClose.UseVisualStyleBackColor = true;
            btnClose.Click += btnClose_Click;
            // 
            // btnPrintPreview
            // 
            btnPrintPreview.Anchor = ((AnchorStyles) (AnchorStyles.Bottom | AnchorStyles.Right));
            btnPrintPreview.ForeColor = System.Drawing.Color.Green;
            btnPrintPreview.Location = new System.Drawing.Point(150, 336);
            btnPrintPreview.Name = "btnPrintPreview";
            btnPrintPreview.Size = new System.Drawing.Size(96, 29);
            btnPrintPreview.TabIndex = 2;
            btnPrintPreview.Text = "&Print Preview";
            btnPrintPreview.UseVisualStyleBackColor = true;
            btnPrintPreview.Click += btnPrintPreview_Click;
            // 
            // tableLayoutPanel3
            // 
            tableLayoutPanel3.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            tableLayoutPanel3.ColumnCount = 2;
            tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 74F));
            tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20F));
            tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20F));
            tableLayoutPanel3.Controls.Add(tableLayoutPanel5, 1, 0);
            tableLayoutPanel3.Controls.Add(lstActiveProtectors, 0, 0);
            tableLayoutPanel3.Location = new System.Drawing.Point(8, 51);
            tableLayoutPanel3.Name = "tableLayoutPanel3";
            tableLayoutPanel3.RowCount = 1;
            tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            tableLayoutPanel3.Size = new System.Drawing.Size(319, 259);
            tableLayoutPanel3.TabIndex = 1;
            // 
            // tableLayoutPanel5
            // 
            tableLayoutPanel5.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            tableLayoutPanel5.ColumnCount = 1;
            tableLayoutPanel5.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableLayoutPanel5.Controls.Add(tableLayoutPanel9, 0, 1);
            tableLayoutPanel5.Controls.Add(tableLayoutPanel8, 0, 0);
            tableLayoutPanel5.Location = new System.Drawing.Point(248, 3);
            tableLayoutPanel5.Name = "tableLayoutPanel5";
            tableLayoutPanel5.RowCount = 2;
            tableLayoutPanel5.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            tableLayoutPanel5.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
            tableLayoutPanel5.Size = new System.Drawing.Size(68, 253);
            tableLayoutPanel5.TabIndex = 8;
            // 
            // tableLayoutPanel9
            // 
            tableLayoutPanel9.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            tableLayoutPanel9.ColumnCount = 1;
            tableLayoutPanel9.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableLayoutPanel9.Controls.Add(tableLayoutPanel6, 0, 2);
            tableLayoutPanel9.Location = new System.Drawing.Point(3, 129);
            tableLayoutPanel9.Name = "tableLayoutPanel9";
            tableLayoutPanel9.RowCount = 3;
            tableLayoutPanel9.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel9.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel9.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            tableLayoutPanel9.Size = new System.Drawing.Size(62, 121);
            tableLayoutPanel9.TabIndex = 1;
            // 
            // tableLayoutPanel6
            // 
            tableLayoutPanel6.ColumnCount = 1;
            tableLayoutPanel6.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableLayoutPanel6.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20F));
            tableLayoutPanel6.Controls.Add(btnUp, 0, 1);
            tableLayoutPanel6.Controls.Add(btnDown, 0, 2);
            tableLayoutPanel6.Location = new System.Drawing.Point(3, 57);
            tableLayoutPanel6.Name = "tableLayoutPanel6";
            tableLayoutPanel6.RowCount = 3;
            tableLayoutPanel6.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            tableLayoutPanel6.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel6.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel6.Size = new System.Drawing.Size(52, 61);
            tableLayoutPanel6.TabIndex = 0;
            // 
            // btnUp
            // 
            btnUp.Enabled = false;
            btnUp.Location = new System.Drawing.Point(3, 10);
            btnUp.Name = "btnUp";
            btnUp.Size = new System.Drawing.Size(46, 21);
            btnUp.TabIndex = 0;
            btnUp.Text = "&Up";
            btnUp.UseVisualStyleBackColor = true;
            btnUp.Click += btnUp_Click;
            // 
            // btnDown
            // 
            btnDown.Enabled = false;
            btnDown.Location = new System.Drawing.Point(3, 37);
            btnDown.Name = "btnDown";
            btnDown.Size = new System.Drawing.Size(46, 21);
            btnDown.TabIndex = 1;
            btnDown.Text = "D&own";
            btnDown.UseVisualStyleBackColor = true;
            btnDown.Click += btnDown_Click;
            // 
            // tableLayoutPanel8
            // 
            tableLayoutPanel8.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            tableLayoutPanel8.ColumnCount = 1;
            tableLayoutPanel8.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            tableLayoutPanel8.Controls.Add(btnDelete, 0, 2);
            tableLayoutPanel8.Controls.Add(btnEdit, 0, 1);
            tableLayoutPanel8.Controls.Add(btnNew, 0, 0);
            tableLayoutPanel8.Location = new System.Drawing.Point(3, 3);
            tableLayoutPanel8.Name = "tableLayoutPanel8";
            tableLayoutPanel8.RowCount = 6;
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Absolute, 31F));
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Absolute, 31F));
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Absolute, 30F));
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel8.RowStyles.Add(new RowStyle(SizeType.Absolute, 27F));
            tableLayoutPanel8.Size = new System.Drawing.Size(62, 120);
            tableLayoutPanel8.TabIndex = 0;
            // 
            // btnDelete
            // 
            btnDelete.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            btnDelete.Enabled = false;
            btnDelete.Location = new System.Drawing.Point(3, 65);
            btnDelete.Name = "btnDelete";
            btnDelete.Size = new System.Drawing.Size(56, 24);
            btnDelete.TabIndex = 2;
            btnDelete.Text = "&Delete";
            btnDelete.UseVisualStyleBackColor = true;
            btnDelete.Click += btnDelete_Click;
            // 
            // btnEdit
            // 
            btnEdit.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            btnEdit.Enabled = false;
            btnEdit.Location = new System.Drawing.Point(3, 34);
            btnEdit.Name = "btnEdit";
            btnEdit.Size = new System.Drawing.Size(56, 25);
            btnEdit.TabIndex = 1;
            btnEdit.Text = "&Edit";
            btnEdit.UseVisualStyleBackColor = true;
            btnEdit.Click += btnEdit_Click;
            // 
            // btnNew
            // 
            btnNew.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            btnNew.Location = new System.Drawing.Point(3, 3);
            btnNew.Name = "btnNew";
            btnNew.Size = new System.Drawing.Size(56, 25);
            btnNew.TabIndex = 0;
            btnNew.Text = "&New";
            btnNew.UseVisualStyleBackColor = true;
            btnNew.Click += btnNew_Click;
            // 
            // lstActiveProtectors
            // 
            lstActiveProtectors.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
            lstActiveProtectors.FormattingEnabled = true;
            lstActiveProtectors.HorizontalScrollbar = true;
            lstActiveProtectors.Location = new System.Drawing.Point(3, 3);
            lstActiveProtectors.Name = "lstActiveProtectors";
            lstActiveProtectors.Size = new System.Drawing.Size(239, 251);
            lstActiveProtectors.TabIndex = 0;
            lstActiveProtectors.SelectedIndexChanged += lstActiveProtectors_SelectedIndexChanged;
            // 
            // dottedLine2
            // 
            dottedLine2.Anchor = ((AnchorStyles) ((AnchorStyles.Bottom | AnchorStyles.Left) | AnchorStyles.Right));
            dottedLine2.BackColor = System.Drawing.Color.Transparent;
            dottedLine2.LineColour = System.Drawing.Color.Gray;
            dottedLine2.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            dottedLine2.LineThickness = 1F;
            dottedLine2.Location = new System.Drawing.Point(1, 316);
            dottedLine2.Name = "dottedLine2";
            dottedLine2.Size = new System.Drawing.Size(331, 10);
            dottedLine2.TabIndex = 19;
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(5, 20);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(90, 13);
            label1.TabIndex = 20;
            label1.Text = "Assessment Type";
            // 
            // FormFire_Protectors
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(342, 370);
            Controls.Add(label1);
            Controls.Add(cboTypes);
            Controls.Add(btnClose);
            Controls.Add(btnPrintPreview);
            Controls.Add(dottedLine2);
            Controls.Add(tableLayoutPanel3);
            HelpButton = true;
            Icon = Resources.LifespanHousing;
            MaximizeBox = false;
            MinimizeBox = false;
            MinimumSize = new System.Drawing.Size(350, 404);
            Name = "FormFire_Protectors";
            Text = "Fire Protector Descriptions";
            Load += FormFire_Protectors_Load;
            HelpButtonClicked += FormFire_Protectors_HelpButtonClicked;
            HelpRequested += FormFire_Protectors_HelpRequested;
            tableLayoutPanel3.ResumeLayout(false);
            tableLayoutPanel5.ResumeLayout(false);
            tableLayoutPanel9.ResumeLayout(false);
            tableLayoutPanel6.ResumeLayout(false);
            tableLayoutPanel8.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

        /// <summary>
        /// Assessment types in the same order as the cboTypes items, so cboTypes.SelectedIndex
        /// indexes straight into this list.
        /// </summary>
        private System.Collections.ArrayList types;
        /// <summary>
        /// Descriptions shown in lstActiveProtectors, one per list item at the same index;
        /// refreshListbox replaces this list on each reload.
        /// </summary>
        private System.Collections.ArrayList protectors;

        public FormFire_Protectors()
        {
            InitializeComponent();
        }

        /// <summary>
        /// LoadList selects the first type, and that selection triggers the first list load.
        /// </summary>
        private void FormFire_Protectors_Load(object sender, EventArgs e)
        {
            LoadList();
        }

        private void cboTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            refreshListbox();
        }

        private void cboDescriptionGroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            refreshListbox();
        }

        /// <summary>
        /// Up and Down are also enabled when the first or last entry is selected; their click
        /// handlers check the bounds themselves.
        /// </summary>
        private void lstActiveProtectors_SelectedIndexChanged(object sender, EventArgs e)
        {
            bool hasSelection = lstActiveProtectors.SelectedIndex >= 0;
            btnEdit.Enabled = hasSelection;
            btnDelete.Enabled = hasSelection;
            btnUp.Enabled = hasSelection;
            btnDown.Enabled = hasSelection;
        }

        /// <summary>
        /// Builds a blank description for the selected type, placed after the current last entry
        /// (with 4 entries its order is 5), and opens the modify dialog modally. When the dialog
        /// raises UpdateParentControl, the list reloads.
        /// </summary>
        private void btnNew_Click(object sender, EventArgs e)
        {
            FormFire_Protector_Modify modifyProtectors = new FormFire_Protector_Modify();
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            FireDescription fd = new FireDescription();
            fd.AssessmentTypeCode = ft.AssessmentTypeCode;
            fd.DescriptionGroup = "";
            fd.OrderAppearsOnForm = protectors.Count + 1;
            fd.Type = "Risk Protection";
            fd.Description = "";
            modifyProtectors.LoadFormData(fd);
            modifyProtectors.UpdateParentControl += refreshListbox;
            modifyProtectors.ShowDialog();
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            FormFire_Protector_Modify modifyProtectors = new FormFire_Protector_Modify();
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            // The existing object is passed to the dialog, so the list box index must still match
            // protectors.
            FireDescription fd = (FireDescription) protectors[lstActiveProtectors.SelectedIndex];
            modifyProtectors.LoadFormData(fd);
            modifyProtectors.UpdateParentControl += refreshListbox;
            modifyProtectors.ShowDialog();
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            if(lstActiveProtectors.SelectedItems.Count == 0)
            {
                return;
            }
            FireDescription fd = (FireDescription) protectors[lstActiveProtectors.SelectedIndex];
            // The count is the number of rows in the risk protectors table that reference this
            // description, so the user sees how many links are removed along with it.
            string question = getNumberOfAssessmentsAffected(fd.FireDescriptionCode) + " Fire Protector Description will be deleted(s).\n\nDo you wish to continue?";
            if(DialogResult.No == MessageBox.Show(question, "Please confirm", MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning))
            {
                return;
            }
            Lifespan.Data_Access_Objects.FireDAO fireDAO = new Lifespan.Data_Access_Objects.FireDAO();
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            // getFireAssessmentCode returns 0 when the type has no assessment row.
            int fireAssessmentCode = getFireAssessmentCode(ft.AssessmentTypeCode);
            bool assessmentsExist = fireDAO.FireAssessmentExists(ft.AssessmentTypeCode, Utilities.CreateSqlServer());
            // The link rows for the type's assessment are removed only when the type has fire
            // assessments, and always before the description itself is deleted.
            if(assessmentsExist)
            {
                fireDAO.deleteProtector(fd.FireDescriptionCode, fireAssessmentCode);
            }
            fireDAO.DeleteFireDescription(fd.FireDescriptionCode);
            // The reload leaves nothing selected, so the item buttons are switched off.
            refreshListbox();
            btnEdit.Enabled = false;
            btnDelete.Enabled = false;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Swaps the order value with the entry just above, saves the whole list through
        /// updateHazardMenuOrder, reloads and reselects. This assumes list position follows
        /// OrderAppearsOnForm: with orders 1,2,3 and index 1 selected, entry 0 gets order 2 and
        /// entry 1 gets order 1.
        /// </summary>
        private void btnUp_Click(object sender, EventArgs e)
        {
            FireDescription current = (FireDescription) protectors[lstActiveProtectors.SelectedIndex];
            int currentProtectorOrder = current.OrderAppearsOnForm;
            // Order 1 is the top entry. The index check keeps listIndex - 1 from reaching -1.
            if(currentProtectorOrder > 1 && lstActiveProtectors.SelectedIndex > 0)
            {
                FireDAO fireDAO = new FireDAO();
                int listIndex = 0;
                FireDescription changed;
                foreach(FireDescription descript in protectors)
                {
                    if(descript.OrderAppearsOnForm == currentProtectorOrder)
                    {
                        // The entry above is found by its position in the list, not by its order
                        // value.
                        changed = (FireDescription) protectors[listIndex - 1];
                        changed.OrderAppearsOnForm = currentProtectorOrder;
                        descript.OrderAppearsOnForm = currentProtectorOrder - 1;
                    }
                    listIndex++;
                }
                // Every entry is passed so that both changed order values are written in one call.
                fireDAO.updateHazardMenuOrder(protectors);
                refreshListbox();
                // protectors now holds the reloaded list, so the selection is set to wherever
                // IndexOf finds current in it.
                lstActiveProtectors.SelectedIndex = protectors.IndexOf(current);
            }
        }

        private void btnDown_Click(object sender, EventArgs e)
        {
            FireDescription current = (FireDescription) protectors[lstActiveProtectors.SelectedIndex];
            int currentProtectorOrder = current.OrderAppearsOnForm;
            // An order equal to Count marks the last entry; for example, order 3 of 3 leaves the
            // list unchanged.
            if(currentProtectorOrder < protectors.Count)
            {
                FireDAO fireDAO = new FireDAO();
                int listIndex = 0;
                FireDescription changed;
                foreach(FireDescription descript in protectors)
                {
                    if(descript.OrderAppearsOnForm == currentProtectorOrder)
                    {
                        // The entry below is found by its position in the list, so listIndex + 1
                        // stays in range only while the order value is below Count.
                        changed = (FireDescription) protectors[listIndex + 1];
                        changed.OrderAppearsOnForm = currentProtectorOrder;
                        descript.OrderAppearsOnForm = currentProtectorOrder + 1;
                        // This break is required: after the swap, the next entry holds
                        // currentProtectorOrder, so the loop would match it again and push the
                        // swap further down the list.
                        break;
                    }
                    listIndex++;
                }
                fireDAO.updateHazardMenuOrder(protectors);
                refreshListbox();
                lstActiveProtectors.SelectedIndex = protectors.IndexOf(current);
            }
        }

        /// <summary>
        /// Exports every Risk Protection description to a spreadsheet and opens it. The export
        /// covers all assessment types, not only the selected one, and is sorted by location and
        /// group.
        /// </summary>
        private void btnPrintPreview_Click(object sender, EventArgs e)
        {
            try
            {
                AsposeCellsWrapper excel = new AsposeCellsWrapper();
                Cursor = Cursors.WaitCursor;
                Aspose.Cells.Workbook xls = new Aspose.Cells.Workbook();
                // A new workbook starts with a default sheet; removing it leaves only the sheet
                // that ExcelTable adds.
                xls.Worksheets.RemoveAt(0);

                excel.ExcelTable(xls,
                                 "select [Location], [DescriptionGroup], [Description] from [Lookup - Fire Descriptions] where [Type] = 'Risk Protection' order by [Location], [DescriptionGroup];",
                                 "Hazard Descriptions");


                // The tick count gives each export its own file name in the user's Recent folder.
                string filename = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), DateTime.Now.Ticks + ".xls");
                xls.Save(filename, Aspose.Cells.SaveFormat.Excel97To2003);

                // Opens the file with the program the shell associates with .xls files.
                System.Diagnostics.Process.Start(filename);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to generate spreadsheet of Risk Protection Descriptions.", ex);
            }
            finally
            {
                // The cursor is restored even when building or opening the file fails.
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Fills the type combo box from FireDAO. Setting SelectedIndex to 0 raises
        /// SelectedIndexChanged, which loads the first type's descriptions. Failures go to
        /// Utilities.HandleException, and the cursor is restored in finally.
        /// </summary>
        private void LoadList()
        {
            btnEdit.Enabled = false;
            btnDelete.Enabled = false;
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                FireDAO objFireDAO = new FireDAO();
                cboTypes.BeginUpdate();
                cboTypes.Items.Clear();
                types = objFireDAO.SelectMultipleFireType(Utilities.CreateSqlServer());
                foreach(FireType type in types)
                {
                    cboTypes.Items.Add(type.Type);
                }
                cboTypes.EndUpdate();
                // New needs an assessment type to attach the description to.
                btnNew.Enabled = types.Count > 0;
                cboTypes.SelectedIndex = 0;
            }
            catch(Exception ex)
            {
                Utilities.HandleException("Unable to Retrieve List of Assessment Types.", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The order of steps matters. getProtectorData runs first so that descriptions not yet
        /// linked to the type's assessment get linked. Only then does
        /// SelectMultipleFireDescriptionProtectors reload protectors, and the list box is filled
        /// item by item so its indexes match.
        /// </summary>
        private void refreshListbox()
        {
            getProtectorData();
            lstActiveProtectors.Items.Clear();
            // Clearing the list drops its selection without raising SelectedIndexChanged.
            lstActiveProtectors_SelectedIndexChanged(lstActiveProtectors, EventArgs.Empty);

            FireDAO objFireDAO = new FireDAO();
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            // This replaces the list that getProtectorData built, so protectors holds whatever the
            // DAO returns for the type.
            protectors = objFireDAO.SelectMultipleFireDescriptionProtectors(
                ft.AssessmentTypeCode, Utilities.CreateSqlServer());
            foreach(FireDescription item in protectors)
            {
                lstActiveProtectors.Items.Add(item.Description);
            }
        }

        /// <summary>
        /// Reads the single count column; a conversion failure is rethrown as DataAccessException.
        /// </summary>
        private int getNumberOfAssessmentsAffected(int fireDescriptionCode)
        {
            SQLServer msSql = Utilities.CreateSqlServer();
            System.Data.DataRow dr = msSql.GetDataRow(
                "select count(*) as AssessmentCount from [Surveys - Fire - Risk Protectors] where [Surveys - Fire - Risk Protectors].[FireDescriptionCode] = "
                + fireDescriptionCode);
            try
            {
                return Convert.ToInt32(dr[0]);
            }
            catch(Exception ex)
            {
                throw new DataAccessException("", ex);
            }
        }

        /// <summary>
        /// Selects the Risk Protection descriptions of the selected type that have no row in the
        /// risk protectors table for this type's assessment, in form order. It sets protectors to
        /// that result and passes it to addProtectors.
        /// </summary>
        private void getProtectorData()
        {
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            int fireAssessmentCode = getFireAssessmentCode(ft.AssessmentTypeCode);
            SQLServer msSql = Utilities.CreateSqlServer();
            System.Data.DataTable dt;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append(
                "SELECT [Lookup - Fire Descriptions].FireDescriptionCode, [Lookup - Fire Descriptions].Description, ");
            sb.Append(
                "[Lookup - Fire Descriptions].OrderAppearsOnForm, [Lookup - Fire Descriptions].DescriptionGroup, [Lookup - Fire Descriptions].AssessmentTypeCode, [Lookup - Fire Descriptions].Type ");
            sb.Append("FROM [Lookup - Fire Descriptions] ");
            sb.Append(
                "WHERE [Lookup - Fire Descriptions].Type = 'Risk Protection' and [Lookup - Fire Descriptions].FireDescriptionCode NOT IN ");
            sb.Append("(SELECT [Surveys - Fire - Risk Protectors].FireDescriptionCode ");
            sb.Append("FROM [Surveys - Fire - Risk Protectors] WHERE  [Surveys - Fire - Risk Protectors].FireAssessmentCode = " +
                      fireAssessmentCode + ") ");
            sb.Append("AND [Lookup - Fire Descriptions].AssessmentTypeCode = " + ft.AssessmentTypeCode);
            sb.Append(" order by [Lookup - Fire Descriptions].OrderAppearsOnForm");
            try
            {
                dt = msSql.GetDataTable(sb.ToString());
                protectors = new System.Collections.ArrayList();
                // With no rows there is nothing to link, so addProtectors is skipped.
                if(dt.Rows.Count > 0)
                {
                    for(int counter = 0; counter < dt.Rows.Count; counter ++)
                    {
                        FireDescription fd = new FireDescription();
                        fd.FireDescriptionCode = Convert.ToInt32(dt.Rows[counter][0]);
                        fd.Description = dt.Rows[counter][1].ToString();
                        fd.OrderAppearsOnForm = Convert.ToInt32(dt.Rows[counter][2]);
                        fd.DescriptionGroup = dt.Rows[counter][3].ToString();
                        fd.AssessmentTypeCode = Convert.ToInt32(dt.Rows[counter][4]);
                        fd.Type = dt.Rows[counter][5].ToString();
                        protectors.Add(fd);
                    }
                    addProtectors(protectors);
                }
            }
            catch(Exception ex)
            {
                throw new DataAccessException(sb.ToString(), ex.InnerException);
            }
        }

        /// <summary>
        /// Creates one FireProtector row for each description, linking it to the type's fire
        /// assessment. Nothing is written when the list is empty or the type has no assessments. It
        /// then disables the item buttons and selects the first list box entry, if there is one.
        /// </summary>
        private void addProtectors(System.Collections.ArrayList protectorsIn)
        {
            if(protectorsIn.Count == 0)
            {
                return;
            }
            FireDAO fireDAO = new FireDAO();
            FireType ft = (FireType) types[cboTypes.SelectedIndex];
            int fireAssessmentCode = getFireAssessmentCode(ft.AssessmentTypeCode);
            bool assessmentsExist = fireDAO.FireAssessmentExists(ft.AssessmentTypeCode, Utilities.CreateSqlServer());
            if(!assessmentsExist)
            {
                return;
            }
            foreach(FireDescription tempDesc in protectorsIn)
            {
                FireProtector safeProtector = new FireProtector();
                safeProtector.FireAssessmentCode = fireAssessmentCode;
                safeProtector.FireDescriptionCode = tempDesc.FireDescriptionCode;
                fireDAO.CreateFireProtector(safeProtector);
            }
            btnEdit.Enabled = false;
            btnDelete.Enabled = false;
            btnUp.Enabled = false;
            btnDown.Enabled = false;
            if(lstActiveProtectors.Items.Count > 0)
            {
                lstActiveProtectors.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Returns the FireAssessmentCode from the first row found for the assessment type, or 0
        /// when there is none.
        /// </summary>
        private int getFireAssessmentCode(int assessmentTypeCode)
        {
            SQLServer msSql = Utilities.CreateSqlServer();
            System.Data.DataTable dt;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append(
                "SELECT [Surveys - Fire - Assessments].[FireAssessmentCode] from [Surveys - Fire - Assessments]");

            sb.Append("WHERE [Surveys - Fire - Assessments].AssessmentTypeCode = " + assessmentTypeCode);
            dt = msSql.GetDataTable(sb.ToString());
            if(dt.Rows.Count > 0)
            {
                return Convert.ToInt32(dt.Rows[0][0]);
            }
            return 0;
        }

        /// <summary>
        /// The title-bar help button and F1 both open the same help topic.
        /// </summary>
        private void FormFire_Protectors_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("FormFire_Protectors");
        }

        private void FormFire_Protectors_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormFire_Protectors");
        }
    }
}

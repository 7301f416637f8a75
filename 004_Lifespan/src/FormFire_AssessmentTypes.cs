/*
 * A WinForms dialog that lists fire assessment types from the database and lets the user add,
 * edit, delete, reorder and export them. LoadList is the single refresh path: it fills the list
 * box from FireDAO and restores the remembered selection, and the edit dialog calls it back
 * through UpdateParentControl after saving. The types array and the list box are filled in the
 * same order, so a list index is used directly as an index into types. Reordering swaps MenuOrder
 * values in memory, writes the whole array back, and then reloads.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Properties;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    public class FormFire_AssessmentTypes : Form
    {
        /// <summary>
        /// FireType records in the same order as the list box items, so
        /// ListAssessmentTypes.SelectedIndex also indexes this array.
        /// </summary>
        private ArrayList types;
        /// <summary>
        /// Remembers the selection across reloads. The reorder handlers set it to the moved item's
        /// new position, and Delete moves it back by one.
        /// </summary>
        private int selectedIndex;
        private IContainer components;
        private Button CloseDialog;
        private Button PrintPreview;
        private DottedLine dottedLine1;
        private TableLayoutPanel tableLayoutPanel1;
        private ListBox ListAssessmentTypes;
        private Button New;
        private Button Edit;
        private Button Delete;
        private TableLayoutPanel tableLayoutPanel2;
        private Button btnUp;
        private Button btnDown;

        public FormFire_AssessmentTypes()
        {
            // The controls must exist before LoadList fills them.
            InitializeComponent();
            LoadList();
        }

        private void LoadList()
        {
            // Edit and Delete stay disabled unless a selection is restored below, because setting
            // SelectedIndex raises SelectedIndexChanged, which enables them again.
            Edit.Enabled = false;
            Delete.Enabled = false;
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                FireDAO dao = new FireDAO();
                ListAssessmentTypes.BeginUpdate();
                ListAssessmentTypes.Items.Clear();
                types = dao.SelectMultipleFireType(Utilities.CreateSqlServer());
                foreach (FireType itm in types)
                {
                    ListAssessmentTypes.Items.Add(itm.Type);
                }
                ListAssessmentTypes.EndUpdate();
                if (types.Count > 0)
                {
                    // Only set when there are rows, since a list with no items cannot take index
                    // 0.
                    ListAssessmentTypes.SelectedIndex = selectedIndex;
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to Retrieve List of Assessment Types.", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void ListAssessmentTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (ListAssessmentTypes.SelectedItems.Count == 0)
            {
                Edit.Enabled = false;
                Delete.Enabled = false;
            }
            else
            {
                Edit.Enabled = true;
                Delete.Enabled = true;
            }
            // Keeps the remembered position in step with the user's clicks so the next LoadList
            // restores it.
            selectedIndex = ListAssessmentTypes.SelectedIndex;
        }

        /// <summary>
        /// The title-bar help button and F1 open the same help topic.
        /// </summary>
        private void FormFire_AssessmentTypes_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("FormFire_AssessmentTypes");
        }

        private void FormFire_AssessmentTypes_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormFire_AssessmentTypes");
        }

        private void New_Click(object sender, EventArgs e)
        {
            FormFire_AssessmentType_Modify item = new FormFire_AssessmentType_Modify();
            // The new type is given the next menu order. With no types it starts at 1; otherwise
            // it is one past the last loaded type, for example 6 when the last MenuOrder is 5.
            if (types.Count == 0)
            {
                if (ListAssessmentTypes.Items.Count == 0)
                {
                    item.LoadFormData(null, 1);
                }
                else
                {
                    int count = ListAssessmentTypes.Items.Count == 0 ? 1 : ListAssessmentTypes.Items.Count;
                    item.LoadFormData(null, (count + 1));
                }
            }
            else
            {
                FireType lastType = (FireType)types[types.Count - 1];
                item.LoadFormData(null, (lastType.MenuOrder + 1));
            }
            // The modal edit dialog refreshes this list through LoadList when it reports a change.
            item.UpdateParentControl += LoadList;
            item.ShowDialog();
        }

        private void Edit_Click(object sender, EventArgs e)
        {
            if (ListAssessmentTypes.SelectedItems.Count == 0) return;
            FormFire_AssessmentType_Modify item = new FormFire_AssessmentType_Modify();
            // The selected list index doubles as the index into types.
            FireType itm = (FireType)types[ListAssessmentTypes.SelectedIndex];
            item.LoadFormData(itm, itm.MenuOrder);
            item.UpdateParentControl += LoadList;
            item.ShowDialog();
        }

        private void CloseDialog_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void Delete_Click(object sender, EventArgs e)
        {
            // Created outside the try so the catch block can roll back the transaction.
            SQLServer txm = Utilities.CreateSqlServer();
            try
            {
                if (ListAssessmentTypes.SelectedItems.Count == 0) return;
                Cursor.Current = Cursors.WaitCursor;
                FireType itm = (FireType)types[ListAssessmentTypes.SelectedIndex];
                if (DialogResult.No == MessageBox.Show((("Fire Assessment Type '" + itm.Type) + "' will be deleted.\nand all assessment records will be DELETED.\n\n") + "Do you wish to continue?", "Please confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation))
                {
                    // Declining returns early, and the finally block still restores the cursor.
                    return;
                }
                FireDAO dao = new FireDAO();
                txm.BeginTransaction();
                dao.DeleteFireType(itm.AssessmentTypeCode, txm);
                txm.CommitTransaction();
                // Moves the selection up one row so it stays in range after the row is removed.
                // For example, deleting the third of three items leaves index 1 selected.
                if (selectedIndex > 0)
                {
                    selectedIndex--;
                }
                LoadList();
                Delete.Enabled = false;
            }
            catch (Exception ex)
            {
                txm.RollbackTransaction();
                Utilities.HandleException("Unable to Delete Assessment Type.", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void PrintPreview_Click(object sender, EventArgs e)
        {
            try
            {
                // Builds a one-sheet workbook from a query ordered by MenuOrder and opens it with
                // the shell's default handler for .xls files.
                AsposeCellsWrapper wrapper = new AsposeCellsWrapper();
                base.Cursor = Cursors.WaitCursor;
                Aspose.Cells.Workbook wb = new Aspose.Cells.Workbook();
                // Removes the workbook's default sheet so only the sheet added by ExcelTable
                // remains.
                wb.Worksheets.RemoveAt(0);
                wrapper.ExcelTable(wb, "select [Type] from [Lookup - Fire - Types] order by [MenuOrder];", "Fire Assessment Types");
                // The tick count gives each export a distinct file name in the user's Recent
                // folder.
                string ftmp = (Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), DateTime.Now.Ticks.ToString())) + ".xls";
                wb.Save(ftmp, Aspose.Cells.SaveFormat.Excel97To2003);
                Process.Start(ftmp);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to generate spreadsheet of Fire Assessment Types.", ex);
            }
            finally
            {
                base.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Treats MenuOrder as the 1-based list position. For example, a selected item with order 3
        /// swaps with the item at index 1: that item becomes 3, the selected item becomes 2, and
        /// selectedIndex becomes 1.
        /// </summary>
        private void btnUp_Click(object sender, EventArgs e)
        {
            if (ListAssessmentTypes.SelectedIndex < 0) return;
            FireType itmCurrentNone = (FireType)types[ListAssessmentTypes.SelectedIndex];
            int iOldMenuOrder = itmCurrentNone.MenuOrder;
            // Order 1 is already at the top, so no swap is made, though the list still reloads.
            if (iOldMenuOrder > 1)
            {
                FireDAO dao = new FireDAO();
                int iCounter = 0;
                foreach (FireType itmScs in types)
                {
                    // The loop needs no break. The earlier item that now holds iOldMenuOrder has
                    // already been visited, so no later item matches.
                    if (itmScs.MenuOrder == iOldMenuOrder)
                    {
                        FireType itmNone = (FireType)types[iCounter - 1];
                        itmNone.MenuOrder = iOldMenuOrder;
                        itmScs.MenuOrder = iOldMenuOrder - 1;
                        selectedIndex = itmScs.MenuOrder - 1;
                    }
                    iCounter++;
                }
                // Writes every item's MenuOrder, not only the two that were swapped.
                dao.upDateFireTypeMenuOrder(types);
            }
            LoadList();
            // Selects again after the reload and clears the selection if the index is past the
            // end.
            ListAssessmentTypes.SelectedIndex = selectedIndex < ListAssessmentTypes.Items.Count ? selectedIndex : -1;
        }

        /// <summary>
        /// Mirrors btnUp. For example, an item with order 2 of 4 swaps with index 2: the selected
        /// item becomes 3, its neighbour becomes 2, and selectedIndex becomes 2.
        /// </summary>
        private void btnDown_Click(object sender, EventArgs e)
        {
            if (ListAssessmentTypes.SelectedIndex < 0) return;
            FireType itmCurrentNone = (FireType)types[ListAssessmentTypes.SelectedIndex];
            int iOldMenuOrder = itmCurrentNone.MenuOrder;
            FireDAO dao = new FireDAO();
            // The last item, whose order equals the count, cannot move down.
            if (iOldMenuOrder < types.Count)
            {
                int iCounter = 0;
                foreach (FireType itmScs in types)
                {
                    if (itmScs.MenuOrder == iOldMenuOrder)
                    {
                        FireType itmNone = (FireType)types[iCounter + 1];
                        itmNone.MenuOrder = iOldMenuOrder;
                        itmScs.MenuOrder = iOldMenuOrder + 1;
                        selectedIndex = itmScs.MenuOrder - 1;
                        // The break is needed because the next element now holds iOldMenuOrder.
                        // Without it, the next pass would match that element and swap the pair
                        // back.
                        break;
                    }
                    iCounter++;
                }
                dao.upDateFireTypeMenuOrder(types);
            }
            LoadList();
            ListAssessmentTypes.SelectedIndex = selectedIndex < ListAssessmentTypes.Items.Count ? selectedIndex : -1;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out the list box across four rows of the left column, with New, Edit and Delete
        /// stacked in a 70-pixel right column. Up and Down sit in the lower rows of a nested panel.
        /// The title-bar help button appears because the maximize and minimize boxes are turned
        /// off.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(FormFire_AssessmentTypes));
            this.CloseDialog = new Button();
            this.PrintPreview = new Button();
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.ListAssessmentTypes = new ListBox();
            this.New = new Button();
            this.Edit = new Button();
            this.Delete = new Button();
            this.tableLayoutPanel2 = new TableLayoutPanel();
            this.btnDown = new Button();
            this.btnUp = new Button();
            this.dottedLine1 = new DottedLine();
            this.tableLayoutPanel1.SuspendLayout();
            this.tableLayoutPanel2.SuspendLayout();
            base.SuspendLayout();
            this.CloseDialog.Anchor = ((AnchorStyles.Bottom | AnchorStyles.Right));
            this.CloseDialog.Location = new Point(0x158, 0xec);
            this.CloseDialog.Name = "CloseDialog";
            this.CloseDialog.Size = new Size(0x4a, 0x17);
            this.CloseDialog.TabIndex = 2;
            this.CloseDialog.Text = "&Close";
            this.CloseDialog.UseVisualStyleBackColor = true;
            this.CloseDialog.Click += new EventHandler(this.CloseDialog_Click);
            this.PrintPreview.Anchor = ((AnchorStyles.Bottom | AnchorStyles.Right));
            this.PrintPreview.ForeColor = Color.Green;
            this.PrintPreview.Location = new Point(0xf1, 0xec);
            this.PrintPreview.Name = "PrintPreview";
            this.PrintPreview.Size = new Size(0x60, 0x17);
            this.PrintPreview.TabIndex = 1;
            this.PrintPreview.Text = "&Print Preview";
            this.PrintPreview.UseVisualStyleBackColor = true;
            this.PrintPreview.Click += new EventHandler(this.PrintPreview_Click);
            this.tableLayoutPanel1.Anchor = ((AnchorStyles) ((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 70f));
            this.tableLayoutPanel1.Controls.Add(this.ListAssessmentTypes, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.New, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.Edit, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.Delete, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.tableLayoutPanel2, 1, 3);
            this.tableLayoutPanel1.Location = new Point(4, 7);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 4;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 27f));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 27f));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 27f));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            this.tableLayoutPanel1.Size = new Size(0x19e, 0xd1);
            this.tableLayoutPanel1.TabIndex = 0;
            this.ListAssessmentTypes.Dock = DockStyle.Fill;
            this.ListAssessmentTypes.FormattingEnabled = true;
            this.ListAssessmentTypes.Location = new Point(3, 3);
            this.ListAssessmentTypes.Name = "ListAssessmentTypes";
            this.tableLayoutPanel1.SetRowSpan(this.ListAssessmentTypes, 4);
            this.ListAssessmentTypes.Size = new Size(0x152, 0xc7);
            this.ListAssessmentTypes.TabIndex = 0;
            this.ListAssessmentTypes.SelectedIndexChanged += new EventHandler(this.ListAssessmentTypes_SelectedIndexChanged);
            this.New.Location = new Point(0x15b, 3);
            this.New.Name = "New";
            this.New.Size = new Size(0x40, 0x15);
            this.New.TabIndex = 1;
            this.New.Text = "&New";
            this.New.UseVisualStyleBackColor = true;
            this.New.Click += new EventHandler(this.New_Click);
            this.Edit.Enabled = false;
            this.Edit.Location = new Point(0x15b, 30);
            this.Edit.Name = "Edit";
            this.Edit.Size = new Size(0x40, 0x15);
            this.Edit.TabIndex = 2;
            this.Edit.Text = "&Edit";
            this.Edit.UseVisualStyleBackColor = true;
            this.Edit.Click += new EventHandler(this.Edit_Click);
            this.Delete.Enabled = false;
            this.Delete.Location = new Point(0x15b, 0x39);
            this.Delete.Name = "Delete";
            this.Delete.Size = new Size(0x40, 0x15);
            this.Delete.TabIndex = 3;
            this.Delete.Text = "&Delete";
            this.Delete.UseVisualStyleBackColor = true;
            this.Delete.Click += new EventHandler(this.Delete_Click);
            this.tableLayoutPanel2.ColumnCount = 1;
            this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.tableLayoutPanel2.Controls.Add(this.btnDown, 0, 3);
            this.tableLayoutPanel2.Controls.Add(this.btnUp, 0, 2);
            this.tableLayoutPanel2.Location = new Point(0x15b, 0x54);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            this.tableLayoutPanel2.RowCount = 4;
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 23f));
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 23f));
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 27f));
            this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 27f));
            this.tableLayoutPanel2.Size = new Size(0x40, 0x69);
            this.tableLayoutPanel2.TabIndex = 4;
            this.btnDown.Location = new Point(3, 0x4f);
            this.btnDown.Name = "btnDown";
            this.btnDown.Size = new Size(0x3a, 0x17);
            this.btnDown.TabIndex = 1;
            this.btnDown.Text = "D&own";
            this.btnDown.UseVisualStyleBackColor = true;
            this.btnDown.Click += new EventHandler(this.btnDown_Click);
            this.btnUp.Location = new Point(3, 0x33);
            this.btnUp.Name = "btnUp";
            this.btnUp.Size = new Size(0x3a, 0x16);
            this.btnUp.TabIndex = 0;
            this.btnUp.Text = "&Up";
            this.btnUp.UseVisualStyleBackColor = true;
            this.btnUp.Click += new EventHandler(this.btnUp_Click);
            this.dottedLine1.Anchor = ((AnchorStyles) (((AnchorStyles.Bottom | AnchorStyles.Left) | AnchorStyles.Right)));
            this.dottedLine1.BackColor = Color.Transparent;
            this.dottedLine1.LineColour = Color.Gray;
            this.dottedLine1.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
            this.dottedLine1.LineThickness = 1f;
            this.dottedLine1.Location = new Point(1, 0xde);
            this.dottedLine1.Name = "dottedLine1";
            this.dottedLine1.Size = new Size(0x1a7, 10);
            this.dottedLine1.TabIndex = 9;
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new Size(0x1aa, 0x10a);
            base.Controls.Add(this.CloseDialog);
            base.Controls.Add(this.PrintPreview);
            base.Controls.Add(this.dottedLine1);
            base.Controls.Add(this.tableLayoutPanel1);
            base.HelpButton = true;
            base.Icon = Resources.LifespanHousing;
            base.MaximizeBox = false;
            base.MinimizeBox = false;
            base.MinimumSize = new Size(0x1ba, 0x12e);
            base.Name = "FormFire_AssessmentTypes";
            base.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Fire Assessment Types";
            base.HelpButtonClicked += new CancelEventHandler(this.FormFire_AssessmentTypes_HelpButtonClicked);
            base.HelpRequested += new HelpEventHandler(this.FormFire_AssessmentTypes_HelpRequested);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel2.ResumeLayout(false);
            base.ResumeLayout(false);
        }
    }
}

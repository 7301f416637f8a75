/*
 * Shows the survey types stored in the database in a list box and lets the user add, edit or
 * delete them, or export them to a spreadsheet. LoadList rebuilds the list and turns off Edit and
 * Delete. It runs when the form loads, and it is also attached to each modify dialog's
 * UpdateParentControl event so that dialog can refresh this list. Selecting an item turns Edit and
 * Delete back on. Delete counts the linked maintenance records and asks for confirmation, then
 * removes the maintenance data and the type inside one transaction.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;

using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Aspose.Cells;

namespace Lifespan
{
    public partial class FormRatesTypes : Form 
    {
        public FormRatesTypes() 
        {
            InitializeComponent();
        }

        private void FormRatesTypes_Load(object sender, EventArgs e) 
        {
            LoadList();
        }

        /// <summary>
        /// Edit and Delete are disabled first because rebuilding the list leaves no item selected,
        /// so they would otherwise act on nothing.
        /// </summary>
        private void LoadList() 
        {
            this.Edit.Enabled = false;
            this.Delete.Enabled = false;

            try 
            {
                Cursor.Current = Cursors.WaitCursor;
                RatesTypeDao dao = new RatesTypeDao();

                AttributeList.BeginUpdate();
                AttributeList.Items.Clear();
                // Items are added in the order the DAO returns them, and New_Click relies on that
                // order when it reads the MenuOrder of the last item.
                System.Collections.ArrayList list = dao.SelectMultipleRatesType();
                foreach (RatesType attribute in list) 
                {
                    this.AttributeList.Items.Add(attribute);
                }
                AttributeList.EndUpdate();
            }
            catch (Exception ex) 
            {
                Utilities.HandleException(@"Unable to Retrieve List of Survey Types.", ex);
            }
            finally 
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Passing null as the first argument tells the modify dialog it is creating an entry. Only
        /// the menu order differs between cases: an empty list gives 1, a selected item with
        /// MenuOrder 3 gives 4 (placed after it), and with nothing selected the last item's
        /// MenuOrder plus one is used, e.g. 7 gives 8.
        /// </summary>
        private void New_Click(object sender, EventArgs e) 
        {
            FormRatesTypes_Modify formAttributeItem = new FormRatesTypes_Modify();
            
            //load form with data
            if (this.AttributeList.SelectedItems.Count == 0)
            {
                if (this.AttributeList.Items.Count == 0)
                {
                    formAttributeItem.LoadFormData(null, 1);
                }
                else
                {
                    int MenuOrder;
                    if (this.AttributeList.Items.Count == 0)
                    {
                        MenuOrder = 1;
                    }
                    else
                    {
                        MenuOrder = ((RatesType)this.AttributeList.Items[this.AttributeList.Items.Count - 1]).MenuOrder;
                    }
                    formAttributeItem.LoadFormData(null, MenuOrder + 1);
                }
            }
            else
            {
                RatesType selectedAttribute = (RatesType)(this.AttributeList.SelectedItems[0]);
                formAttributeItem.LoadFormData(null, selectedAttribute.MenuOrder + 1);
            }

            // The dialog can raise this event to rebuild the list. ShowDialog is modal, so this
            // form waits until the dialog closes.
            formAttributeItem.UpdateParentControl += new FormRatesTypes_Modify.UpdateHandler(LoadList);
            formAttributeItem.ShowDialog();
        }

        private void Edit_Click(object sender, EventArgs e)
        {
            if (this.AttributeList.SelectedItems.Count == 0)
            {
                return;
            }
            FormRatesTypes_Modify formAttributeItem = new FormRatesTypes_Modify();

            RatesType selectedAttribute = (RatesType)(this.AttributeList.SelectedItems[0]);
            // An existing entry keeps its own menu order unless the dialog changes it.
            formAttributeItem.LoadFormData(selectedAttribute, selectedAttribute.MenuOrder);
            formAttributeItem.UpdateParentControl += new FormRatesTypes_Modify.UpdateHandler(LoadList);
            formAttributeItem.ShowDialog();
        }

        private void Delete_Click(object sender, EventArgs e) 
        {
            if (this.AttributeList.SelectedItems.Count == 0)
            {
                return;
            }

            // Created outside the try so the catch block can roll back on the same connection.
            SQLServer sqlServer = Utilities.CreateSqlServer();
            try 
            {
                Cursor.Current = Cursors.WaitCursor;
                RatesTypeDao dao = new RatesTypeDao();

                //attribute to delete
                RatesType attribute = (RatesType)(this.AttributeList.SelectedItems[0]);
                

                // The joins go from the type to its groups, then its items, then the maintenance
                // headers that use those items. Total is the number of headers that the delete
                // will remove, and it is shown in the prompt.
                string sql = "select count(*) As Total from [Lookup - Rates Types] INNER JOIN [Lookup - Rates Groups] ON [Lookup - Rates Types].RatesTypeCode = [Lookup - Rates Groups].RatesTypeCode INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Rates Items].RatesGroupCode INNER JOIN [Surveys - Maintenance - Header] ON [Lookup - Rates Items].RatesItemCode = [Surveys - Maintenance - Header].RatesItemCode " +
                             "WHERE ([Lookup - Rates Types].RatesTypeCode = " + attribute.RatesTypeCode + ")";
                // The cursor is reset while the count runs and the prompt is shown, then set to
                // wait again once the user confirms.
                Cursor.Current = Cursors.Default;

                DataRow dataRow = sqlServer.GetDataRow(sql);
                //display message/dialog box asking for delete confirmation if number is found
                //don't want to display message box with Cancel button because data layer delete takes care of transaction
                if (MessageBox.Show("Rates Type '" + attribute.Type + "' will be deleted.\n" + dataRow["Total"] + " Maintenance Record(s) will be DELETED.\n\nDo you wish to continue?", "Please confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No) 
                {
                    return;
                }

                Cursor.Current = Cursors.WaitCursor;
                // The transaction starts only after the user answers Yes. Both deletes below use
                // this sqlServer, so they are committed or rolled back together.
                sqlServer.BeginTransaction();

                //delete linked maintenances
                sql = "DELETE FROM [Surveys - Maintenance - Data] WHERE [MaintenanceHeaderCode] IN (select [Surveys - Maintenance - Header].MaintenanceHeaderCode from [Lookup - Rates Types] INNER JOIN [Lookup - Rates Groups] ON [Lookup - Rates Types].RatesTypeCode = [Lookup - Rates Groups].RatesTypeCode INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Rates Items].RatesGroupCode INNER JOIN [Surveys - Maintenance - Header] ON [Lookup - Rates Items].RatesItemCode = [Surveys - Maintenance - Header].RatesItemCode where [Lookup - Rates Types].Type = '"+SqlHelpers.SafeSqlLiteral(attribute.Type)+"')";
                // Maintenance data rows are deleted before the type itself. They are matched by
                // the type's name, not its code.
                sqlServer.Execute(sql);

                //delete Attribute
                dao.DeleteRatesType(attribute.RatesTypeCode, sqlServer);

                sqlServer.CommitTransaction();
                LoadList();
                this.Delete.Enabled = false;
            }
            catch (Exception ex) 
            {
                sqlServer.RollbackTransaction();
                Utilities.HandleException(@"Unable to Delete Survey Type.", ex);
            }
            finally 
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The workbook's default sheet is removed so that the exported table is the only sheet.
        /// The file goes into the user's Recent folder and is named after the current tick count,
        /// so each export gets a new file. Process.Start then opens it with whatever program is set
        /// for .xls files.
        /// </summary>
        private void PrintPreview_Click(object sender, EventArgs e) 
        {
            
            try {
                AsposeCellsWrapper Aspose = new AsposeCellsWrapper();

                this.Cursor = Cursors.WaitCursor;
               
                Workbook book = new Workbook();

                // Delete initial sheet

                book.Worksheets.RemoveAt(0);

                // Rows are listed by MenuOrder, the same ordering that New_Click uses.
                Aspose.ExcelTable(book, "select [Type] from [Lookup - Rates Types] order by [MenuOrder];", "Survey Types");

                 // save document
                string file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Recent), DateTime.Now.Ticks + ".xls");
                book.Save(file, SaveFormat.Excel97To2003);

                System.Diagnostics.Process.Start(file);

            }
            catch (Exception ex) {
                Utilities.HandleException(@"Unable to generate spreadsheet of Survey Types.", ex);
            }
            finally {
                Cursor = Cursors.Default;
            }
        }

        private void CloseDialog_Click(object sender, EventArgs e) 
        {
            Close();
        }

        /// <summary>
        /// Edit and Delete are enabled exactly when at least one item is selected.
        /// </summary>
        private void AttributeList_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.AttributeList.SelectedItems.Count == 0)
            {
                this.Edit.Enabled = false;
                this.Delete.Enabled = false;
            }
            else
            {
                this.Edit.Enabled = true;
                this.Delete.Enabled = true;
            }
        }

        /// <summary>
        /// The title-bar help button and the F1 request below both open the same help topic.
        /// </summary>
        private void FormRatesTypes_HelpButtonClicked(object sender, CancelEventArgs e) 
        {
            Utilities.ShowHelp("FormRatesTypes");
        }

        private void FormRatesTypes_HelpRequested(object sender, HelpEventArgs hlpevent) 
        {
            Utilities.ShowHelp("FormRatesTypes");
        }

    }
}

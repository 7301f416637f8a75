/*
 * Shows one property's attributes in a list and its surveyor and property notes in read-only text
 * boxes, inside a parent PropertyAssets form. The parent drives the control through its
 * UpdateModules and ClearModules events: updateControl reloads everything for a property code and
 * clearControl empties and disables the control. Context menu actions open modal dialogs for
 * create, edit, delete and notes editing, and each dialog is handed updateControl so it can
 * trigger a reload afterwards. Other actions copy the selected attribute to other properties in
 * one transaction, add filters and then raise ReloadAddressList to refresh the parent's address
 * list, or build a property-by-attribute spreadsheet report.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Core;
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;
using static Lifespan.Business_Objects.DataDictionary;
using Lifespan.Properties;
using Aspose.Cells;

namespace Lifespan
{
	/// <summary>
	/// The control is only usable inside a PropertyAssets form, because the Load and
	/// handle-destroyed handlers cast ParentForm to that type to wire and unwire events.
	/// </summary>
	public class UserControlAttributesAndNotes : UserControl
	{
		/// <summary>
		/// Property code from the last LoadFormData call; only the notes editor reads this field,
		/// while the attribute dialogs read the same value from listViewAttributes.Tag.
		/// </summary>
		private int PropertyCode;
		
		public delegate void ReloadAddressListDelegate();
		/// <summary>
		/// Subscribed in the Load handler to the parent's LoadPropertyAddressList, so raising it
		/// after a filter change makes the parent reload its address list.
		/// </summary>
		public event ReloadAddressListDelegate ReloadAddressList;
		
		private System.Windows.Forms.Panel panelAttributesAndNotes;
		private System.Windows.Forms.SplitContainer splitContainer3;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.TextBox textBoxAttributeCount;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox Comments;
		private System.Windows.Forms.Label label17;
		private ContextMenuStrip contextMenuStripPropertyAttributes;
		private ToolStripMenuItem ToolStripMenuItemNew;
		private ToolStripMenuItem ToolStripMenuItemEdit;
		private ToolStripMenuItem ToolStripMenuItemCopy;
		private ToolStripMenuItem ToolStripMenuItemDelete;
		private ToolStripSeparator ToolStripMenuItemBar;
		private ToolStripMenuItem ToolStripMenuItemFliter;
		private ListView listViewAttributes;
		private ColumnHeader Attribute;
		private ColumnHeader Value;
		private ContextMenuStrip contextMenuStripNotes;
		private ToolStripMenuItem editNotesToolStripMenuItem;
		private ToolStripMenuItem filterBySelectionToolStripMenuItem;
		private ToolStripMenuItem helpToolStripMenuItem;
		private ToolStripMenuItem helpToolStripMenuItem1;
		private TextBox PropertyNotes;
		private Label label3;
		private ToolStripSeparator toolStripSeparator1;
		private ToolStripSeparator toolStripSeparator2;
		private ToolStripSeparator toolStripSeparator3;
		private ToolStripMenuItem reportsToolStripMenuItem;
		private ToolStripMenuItem propertyAttributeMatrixToolStripMenuItem;

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

        #region Form Methods
        //resets the controls on form, reloads data from db
        private delegate void updateCall(int PropertyCode);
        /// <summary>
        /// When called from a non-UI thread, re-invokes itself on the control's thread through
        /// Invoke and waits for it, so LoadFormData always touches the controls on the UI thread.
        /// </summary>
        public void updateControl(int PropertyCode)
        {
            if (this.InvokeRequired == true)
            {
                updateCall c = new updateCall(updateControl);
                this.Invoke( c, new object[] { PropertyCode });
            }
            else
            {
                this.LoadFormData(PropertyCode);
            }
        }

        //clear all form Controls
        private delegate void clearCall();
        /// <summary>
        /// Same marshalling pattern as updateControl: off-thread callers are redirected to the UI
        /// thread before Clear runs.
        /// </summary>
        public void clearControl()
        {
            if (this.InvokeRequired == true)
            {
                clearCall c = new clearCall(clearControl);
                this.Invoke(c);
            }
            else
            {
                this.Clear();
            }
        }
        #endregion

        public UserControlAttributesAndNotes()
        {
            // This call is required by the Windows Form Designer.
            InitializeComponent();
            // Mono's text boxes keep their own edit menu ahead of a ContextMenuStrip; clearing it lets the notes menu show.
            PropertyNotes.ContextMenu = null;
            Comments.ContextMenu = null;
        }

        /// <summary>
        /// Loads attributes and then both notes for one property using a single SQL connection,
        /// then enables the control.
        /// </summary>
        public void LoadFormData(int PropertyCode)
        {
            this.PropertyCode = PropertyCode;			
            //clear lists
            SQLServer SQLCE = Utilities.CreateSqlServer();

            ArrayList Attributes = new System.Collections.ArrayList();            
            listViewAttributes.Items.Clear();

            PropertyAttributeDao pad = new PropertyAttributeDao();
            Attributes.Clear();
            try
            {
                // If this throws, the method shows a message and returns before loading notes, so
                // the list stays empty and the control keeps whatever enabled state it had.
                Attributes = pad.SelectMultiplePropertyAttribute(PropertyCode, SQLCE); //load data
            }
            catch (Exception ex)
            {
                MessageBox.Show("Unable to retrieve Property Attributes for PropertyCode '" + PropertyCode + "' at this time: " + System.Environment.NewLine + System.Environment.NewLine + ex.Message);
                return;
            }

            //add items into list
            foreach (PropertyAttribute pa in Attributes)
            {
                ListViewItem item = new ListViewItem(pa.Attribute);
                item.SubItems.Add(pa.Value);
                // Each list item carries its AttributeCode in Tag; the edit, delete and copy
                // actions read the selected item's code from there.
                item.Tag = pa.AttributeCode;
                listViewAttributes.Items.Add(item);
            }
            
            // The property code is also stored on the list's Tag, and the New, Edit and Delete
            // handlers cast it back to int, so those actions depend on LoadFormData having run
            // first.
            listViewAttributes.Tag = PropertyCode;
            textBoxAttributeCount.Text = Attributes.Count.ToString();

            //load notes
            NotesDao notDao = new NotesDao();
            try
            {
                Comments.Text = notDao.SelectSurveyorsNotes(PropertyCode, SQLCE);
                PropertyNotes.Text = notDao.SelectPropertyNotes(PropertyCode, SQLCE);
            }
            catch(Exception ex)
            {
                // A notes failure only shows the message; the attributes already loaded stay on
                // screen and the control is still enabled below.
                MessageBox.Show(ex.Message);
            }
            finally
            {
                SQLCE.Dispose();
            }

            this.Enabled = true;
            // Only a ModulesAttributesNotes value of exactly 1 enables New, and the menu Opening
            // handler copies this state to Edit, Copy and Delete.
            ToolStripMenuItemNew.Enabled = (SystemSettings.CurrentUser.ModulesAttributesNotes == 1);
        }

        private void Clear()
        {
            // Disabling here is undone only by a later LoadFormData, which sets Enabled back to
            // true.
            this.Enabled = false;

            //clear lists
            listViewAttributes.Items.Clear();
            textBoxAttributeCount.Text = String.Empty;
            //clear notes
            Comments.Text = String.Empty;
            PropertyNotes.Text = String.Empty;
        }

        /// <summary>
        /// Returns null unless exactly one item is selected; otherwise fetches the full attribute
        /// record by the AttributeCode stored in the item's Tag.
        /// </summary>
        private PropertyAttribute listItem_PropertyAttribute()
        {
            if (listViewAttributes.SelectedItems.Count != 1) return null;

            PropertyAttributeDao propAttrDao = new PropertyAttributeDao();
            SQLServer sqlServer = Utilities.CreateSqlServer();

            return propAttrDao.SelectPropertyAttribute((int)listViewAttributes.SelectedItems[0].Tag, sqlServer);
        }

        private int listItem_AttributeCode()
        {
            // Returns 0 when the selection is not exactly one item; the list has MultiSelect off,
            // so in practice this means nothing is selected.
            if (listViewAttributes.SelectedItems.Count != 1) return 0;
            return Convert.ToInt32(listViewAttributes.Items[listViewAttributes.SelectedIndices[0]].Tag);
        }

        #region WinForm Stuff

        /// <summary>
        /// Restores the saved column widths, hooks the parent's module events, and starts disabled
        /// until the parent asks for a load.
        /// </summary>
        private void UserControlAttributesAndNotes_Load(object sender, EventArgs e)
        {
            listViewAttributes.Columns[0].Width = SystemSettings.PropertyAttributeListColumn1;
            listViewAttributes.Columns[1].Width = SystemSettings.PropertyAttributeListColumn2;

            //reset attributes & notes tab when the window updates, and update when asked too
            PropertyAssets PPF;
            PPF = (PropertyAssets)this.ParentForm;
            // These subscriptions are removed again in OnHandleDestroyed, so the parent's events
            // don't keep calling into a destroyed control.
            PPF.UpdateModules += new PropertyAssets.UpdateHandler(this.updateControl);
            PPF.ClearModules += new PropertyAssets.ClearHandler(this.clearControl);
            this.ReloadAddressList += new ReloadAddressListDelegate(PPF.LoadPropertyAddressList);

            this.Enabled = false;
            // The notes menu's Edit item is gated by the same permission value as the attribute
            // New item.
            editNotesToolStripMenuItem.Enabled = (SystemSettings.CurrentUser.ModulesAttributesNotes == 1);
        }

        private void ToolStripMenuItemNew_Click(object sender, System.EventArgs e)
        {
            FormPropertyAttribute_Modify ppf = new FormPropertyAttribute_Modify();
            // Attribute code 0 together with Create mode asks the dialog for a new attribute on
            // the current property.
            ppf.LoadFormData((int)listViewAttributes.Tag, 0, Utilities.EditMode.Create);
            // The dialog calls back updateControl with a property code, which reloads this control
            // after a save.
            ppf.UpdateParentControl += new FormPropertyAttribute_Modify.UpdateHandler(this.updateControl);
            ppf.Location = this.PointToScreen(this.Location);
            ppf.ShowDialog();
        }

        private void ToolStripMenuItemEdit_Click(object sender, System.EventArgs e)
        {
            FormPropertyAttribute_Modify ppf = new FormPropertyAttribute_Modify();
            // In Update mode the dialog receives the selected item's AttributeCode.
            ppf.LoadFormData((int)listViewAttributes.Tag, listItem_AttributeCode(), Utilities.EditMode.Update);
            ppf.UpdateParentControl += new FormPropertyAttribute_Modify.UpdateHandler(this.updateControl);
            ppf.Location = this.PointToScreen(this.Location);
            ppf.ShowDialog();
        }

        private void ToolStripMenuItemCopy_Click(object sender, EventArgs e)
        {
            // Does nothing without a selection; the copy source is the single selected attribute.
            if (listViewAttributes.Items.Count == 0 || listViewAttributes.SelectedIndices.Count == 0) return;

            FormGenericCopySelection fields = new FormGenericCopySelection();
            // The dialog's intApply choice decides whether every address in the filter list is a
            // target or only the checked ones.
            if (fields.ShowDialog() == DialogResult.Cancel) return;

            //copy here
            SQLServer SQLCE = Utilities.CreateSqlServer();

            try
            {
                Cursor.Current = Cursors.WaitCursor;

                PropertyAttributeDao daoPropertyAttribute = new PropertyAttributeDao();
                var selectedPropertyAttribute = daoPropertyAttribute.SelectPropertyAttribute(Convert.ToInt32(listViewAttributes.Items[listViewAttributes.SelectedIndices[0]].Tag), SQLCE);

                // All deletes and creates for every target run in one transaction, so an exception
                // part way rolls back the whole copy.
                SQLCE.BeginTransaction();
                foreach (ListViewItem MyItem in Utilities.PropertyFilter.AddressItemArray)
                {
                    // An address is skipped when it is unchecked, unless the user chose apply-all,
                    // in which case every address is processed.
                    if (MyItem.Checked != true && fields.intApply != Utilities.paApply.paApplyAll) continue;

                    // The source property is skipped so its own attribute is not deleted and
                    // re-created.
                    if (Convert.ToInt32(MyItem.Tag) == selectedPropertyAttribute.PropertyCode) continue;

                    var newPropertyAttribute = (PropertyAttribute)selectedPropertyAttribute.Clone();
                    newPropertyAttribute.PropertyCode = Convert.ToInt32(MyItem.Tag);
                    // An existing attribute with the same name on the target is deleted before the
                    // clone is inserted, so each target ends with one attribute of that name
                    // carrying the copied value.
                    var existingAttribute = daoPropertyAttribute.SelectPropertyAttribute(Convert.ToInt32(MyItem.Tag), selectedPropertyAttribute.Attribute, SQLCE);
                    if (existingAttribute != null)
                        daoPropertyAttribute.DeletePropertyAttribute(existingAttribute.AttributeCode, SQLCE);
                    daoPropertyAttribute.CreatePropertyAttribute(newPropertyAttribute, SQLCE);
                }
                SQLCE.CommitTransaction();
            }
            catch (Exception Ex)
            {
                // Rollback applies to the transaction begun above; any failure is then reported
                // through the shared exception handler.
                SQLCE.RollbackTransaction();
                Utilities.HandleException("Unable to Copy.", Ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            FormPropertyAttribute_Delete ppf = new FormPropertyAttribute_Delete();
            // The delete dialog gets the current property and the selected AttributeCode, or 0
            // when nothing is selected.
            ppf.LoadFormData((int)listViewAttributes.Tag, listItem_AttributeCode());
            ppf.UpdatePrevious += new FormPropertyAttribute_Delete.UpdatePreviousHandler(this.updateControl);
            ppf.Location = this.PointToScreen(this.Location);
            ppf.ShowDialog();
        }

        /// <summary>
        /// Adds a filter limiting the address list to properties that have an attribute with both
        /// the selected name and the selected value, then asks the parent to reload its list.
        /// </summary>
        private void ToolStripMenuItemFliter_Click(object sender, EventArgs e)
        {
            listItem_PropertyAttribute();
            // With no selection, nothing is filtered and the address list is not reloaded.
            if (listViewAttributes.SelectedItems.Count == 0)
                return;

            SQLServer sqlServer = Utilities.CreateSqlServer();

            Lifespan.Business_Objects.CustomFilterCollection pacfc = Utilities.PropertyFilter.CustomFilters;
            SurveyModuleItem smi = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            // The selected attribute name and value pass through SqlHelpers.SafeSqlLiteral before
            // being embedded in quotes in this subquery condition.
            string cs = "[Surveys - Properties].[PropertyCode] in (select [Surveys - Property Attributes].[PropertyCode] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[Attribute] = '" + SqlHelpers.SafeSqlLiteral(listItem_PropertyAttribute().Attribute) + "'  and [Surveys - Property Attributes].[Value] = '" + SqlHelpers.SafeSqlLiteral(listItem_PropertyAttribute().Value) + "')";
            // The third argument is the human-readable description of the filter, built from the
            // raw attribute name and value.
            pacfc.Add(new ConventionalFilter(
                smi,
                cs,
                "Attribute Equal To '" + listItem_PropertyAttribute().Attribute + "' and Value Equal To '" + listItem_PropertyAttribute().Value + "'"));
            ReloadAddressList();
        }

        /// <summary>
        /// Every item that needs a selection is disabled first, so the menu only offers them when a
        /// list row is selected.
        /// </summary>
        private void contextMenuStripPropertyAttributes_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            //turn off all items to disabled
            ToolStripMenuItemEdit.Enabled = false;
            ToolStripMenuItemCopy.Enabled = false;
            ToolStripMenuItemDelete.Enabled = false;
            ToolStripMenuItemFliter.Enabled = false;

            if (listViewAttributes.SelectedItems.Count == 0)
                return;
            // Edit, Copy and Delete follow New, so a user without the module permission never gets
            // them; Filter needs only a selection.
            ToolStripMenuItemEdit.Enabled = ToolStripMenuItemNew.Enabled;
            ToolStripMenuItemCopy.Enabled = ToolStripMenuItemNew.Enabled;
            ToolStripMenuItemDelete.Enabled = ToolStripMenuItemNew.Enabled;
            ToolStripMenuItemFliter.Enabled = true;
        }

        /// <summary>
        /// Opens the notes editor for the property last loaded; the editor's callback reloads this
        /// control when notes change.
        /// </summary>
        private void editNotesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormNotes_Edit fne = new FormNotes_Edit();
            fne.LoadFormData(PropertyCode);
            fne.UpdateParentControl += new FormNotes_Edit.UpdateHandler(updateControl);
            fne.Location = this.PointToScreen(Location);
            fne.ShowDialog();
        }

        private void filterBySelectionToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SurveyModuleItem smi = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            // SourceControl is whichever notes text box opened the shared menu, so the filter is
            // built from that box's selection.
            Utilities.PropertyFilter.AddFilterBySelection(smi, contextMenuStripNotes.SourceControl);
            ReloadAddressList();
        }


        /// <summary>
        /// Builds a spreadsheet with one row per property and one column per attribute name, for
        /// the properties chosen in the report dialog.
        /// </summary>
        private void propertyAttributeMatrixToolStripMenuItem_Click(object sender, EventArgs e)
        {
            	FormReport_Cells frc = new FormReport_Cells();
            	frc.LoadFormData("Property Attribute Matrix");
            	// Cancelling the dialog returns before any connection is opened.
            	if (frc.ShowDialog() == DialogResult.Cancel)
            		return;
            	
            	SQLServer sqlServer = Utilities.CreateSqlServer();
            	
            	try
            	{
            		Cursor = System.Windows.Forms.Cursors.WaitCursor;
            		
            		// Results are ordered by UPRN so each property's attribute rows arrive
            		// together, which the collation loop below relies on.
            		string sqlSelect = @"
									select 
									[Surveys - Properties].[UPRN], 
									[Surveys - Properties].[Address1], 
									[Surveys - Properties].[Address2], 
									[Surveys - Properties].[Town], 
									[Surveys - Properties].[County], 
									[Surveys - Properties].[Postcode],
									[Surveys - Property Attributes].[Attribute],
									[Surveys - Property Attributes].[Value]
									
									from [Surveys - Properties]
									inner join [Surveys - Property Attributes]
									on [Surveys - Property Attributes].[PropertyCode] = [Surveys - Properties].[PropertyCode]
									where [Surveys - Properties].[PropertyCode] IN " + Utilities.GetPropertyCodeInCriteria(frc.intApply) + @"
									
									order by [UPRN]";
            		
            		DataTable dtResults = sqlServer.GetDataTable(sqlSelect);
            		
            		//collate
            		DataTable dtCollate = new DataTable();
            		dtCollate.Columns.Add("UPRN");
            		dtCollate.Columns.Add("Address1");
            		dtCollate.Columns.Add("Address2");
            		dtCollate.Columns.Add("Town");
            		dtCollate.Columns.Add("County");
            		dtCollate.Columns.Add("Postcode");
            		
            		string sqlString = @"
									select distinct 
									[Attribute]
									from [Surveys - Property Attributes]
									order by [Attribute];
									";

            		// Attribute columns come from every distinct attribute name in the table, not
            		// just those of the chosen properties, so some columns can be empty for every
            		// row.
            		DataTable dtAttributes = sqlServer.GetDataTable(sqlString);
            		for (int j = 0; j < dtAttributes.Rows.Count; j++)
            		{
            			dtCollate.Columns.Add(dtAttributes.Rows[j]["Attribute"].ToString());
            		}
            		
            		string previousUPRN = String.Empty;
            		// Starts a new output row whenever the UPRN differs from the previous row's.
            		// For example, rows (U1, Colour, Red), (U1, Size, Large), (U2, Colour, Blue)
            		// give U1 with Colour Red and Size Large, and U2 with Colour Blue and Size
            		// empty.
            		for (int i = 0; i < dtResults.Rows.Count; i++)
            		{
            			DataRow row = dtResults.Rows[i];
            			if (previousUPRN != row["UPRN"].ToString())
            			{
            				dtCollate.Rows.Add(dtCollate.NewRow());
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["UPRN"] = row["UPRN"];
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["Address1"] = row["Address1"];
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["Address2"] = row["Address2"];
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["Town"] = row["Town"];
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["County"] = row["County"];
            				dtCollate.Rows[dtCollate.Rows.Count - 1]["Postcode"] = row["Postcode"];
            				previousUPRN = row["UPRN"].ToString();
            			}
            			// The value goes into the column named after the attribute; if one
            			// property had the same attribute twice, the later row would overwrite the
            			// earlier one.
            			dtCollate.Rows[dtCollate.Rows.Count - 1][row["Attribute"].ToString()] = row["Value"].ToString();
            		}
            		
            		//create report
            		AsposeCellsWrapper cellsWrapper = new AsposeCellsWrapper();
            		cellsWrapper.SetLicense();
            		
            		//create workbook
            		Workbook wb = new Workbook();
            		Worksheet ws = wb.Worksheets[0] as Worksheet;
            		ws.Name = "Property Attribute Matrix";
            		
            		// Zero-based row 2 takes the header, and the later increment by 2 leaves one
            		// empty row before data begins at row 4.
            		int nextRowNumber = 2;
            		
            		//add header
            		PageSetup PgSetup = ws.PageSetup;
            		// Excel header and footer codes: &A is the sheet name, &D and &T the print
            		// date and time, &P and &N the page number and page count; sections 0 and 2
            		// are the left and right parts.
            		PgSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
            		PgSetup.SetFooter(0, "&\"Arial\"&D-&T" );
            		PgSetup.SetFooter(2, "&P of &N" );
            		
            		Style bold = new Style();
            		bold.Font.IsBold = true;
            		bold.VerticalAlignment = TextAlignmentType.Center;
            		bold.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;
            		bold.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;
            		
            		int col = 0;
            		foreach (DataColumn column in dtCollate.Columns)
            		{
            			// Header cells use the DataTable column names, so address fields come
            			// first and attribute names follow in alphabetical order.
            			ws.Cells[nextRowNumber, col].PutValue(column.ColumnName);
            			ws.Cells[nextRowNumber, col].SetStyle(bold);
            			
            			col++;
            		}
            		nextRowNumber += 2;
            		
            		foreach (DataRow row in dtCollate.Rows)
            		{
            			for (int j = 0; j < dtCollate.Columns.Count; j++)
            			{
            				// Cells are written by column index in the same order as the header,
            				// so values line up under their names.
            				ws.Cells[nextRowNumber, j].PutValue(row[j]);
            			}
            			nextRowNumber ++;
            		}
            		
            		//save report
            		string borderFilePath = cellsWrapper.SaveDocument(wb, frc.SaveFormat, frc.FilePath);
            		
            		//open report
            		Utilities.OpenInProgram(borderFilePath);
            	}
            	catch(Exception ex)
            	{
            		// Any failure in the query, collation, saving or opening is reported here; the
            		// finally block still restores the cursor and disposes the connection.
            		Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            	}
            	finally
            	{
            		Cursor = System.Windows.Forms.Cursors.Default;
            		sqlServer.Dispose();
            	}
        }
        
        
        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Utilities.ShowHelp("UserControlAttributesAndNotes");
        }

        private void helpToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            Utilities.ShowHelp("UserControlAttributesAndNotes");
        }

        #endregion

        #region WinForm UnLoad procedures
        protected override void OnHandleDestroyed(EventArgs e)
		{
			// Column widths are written back to SystemSettings, and the Load handler reads them
			// from there.
			SystemSettings.PropertyAttributeListColumn1 = listViewAttributes.Columns[0].Width;
			SystemSettings.PropertyAttributeListColumn2 = listViewAttributes.Columns[1].Width;
		    
            PropertyAssets PPF;
			PPF = (PropertyAssets)this.ParentForm;
			// Removing a newly built delegate works because delegate equality compares target and
			// method, so this detaches the handlers added in the Load handler.
			PPF.UpdateModules -= new PropertyAssets.UpdateHandler(this.updateControl);
			PPF.ClearModules -= new PropertyAssets.ClearHandler(this.clearControl);
			this.ReloadAddressList -= new ReloadAddressListDelegate(PPF.LoadPropertyAddressList);

            // The base call comes after unwiring, so the event cleanup happens before the handle
            // destruction completes.
            base.OnHandleDestroyed(e);
		}
        #endregion

        #region Component Designer generated code
        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Only managed components are released when disposing is true; the base class handles
            // the rest.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
        	this.components = new System.ComponentModel.Container();
        	this.panelAttributesAndNotes = new System.Windows.Forms.Panel();
        	this.splitContainer3 = new System.Windows.Forms.SplitContainer();
        	this.PropertyNotes = new System.Windows.Forms.TextBox();
        	this.contextMenuStripNotes = new System.Windows.Forms.ContextMenuStrip(this.components);
        	this.editNotesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
        	this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
        	this.filterBySelectionToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
        	this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
        	this.helpToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
        	this.label3 = new System.Windows.Forms.Label();
        	this.listViewAttributes = new System.Windows.Forms.ListView();
        	this.Attribute = new System.Windows.Forms.ColumnHeader();
        	this.Value = new System.Windows.Forms.ColumnHeader();
        	this.contextMenuStripPropertyAttributes = new System.Windows.Forms.ContextMenuStrip(this.components);
        	this.ToolStripMenuItemNew = new System.Windows.Forms.ToolStripMenuItem();
        	this.ToolStripMenuItemEdit = new System.Windows.Forms.ToolStripMenuItem();
        	this.ToolStripMenuItemCopy = new System.Windows.Forms.ToolStripMenuItem();
        	this.ToolStripMenuItemDelete = new System.Windows.Forms.ToolStripMenuItem();
        	this.ToolStripMenuItemBar = new System.Windows.Forms.ToolStripSeparator();
        	this.ToolStripMenuItemFliter = new System.Windows.Forms.ToolStripMenuItem();
        	this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
        	this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
        	this.label2 = new System.Windows.Forms.Label();
        	this.textBoxAttributeCount = new System.Windows.Forms.TextBox();
        	this.label1 = new System.Windows.Forms.Label();
        	this.Comments = new System.Windows.Forms.TextBox();
        	this.label17 = new System.Windows.Forms.Label();
        	this.reportsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
        	this.propertyAttributeMatrixToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
        	this.panelAttributesAndNotes.SuspendLayout();
        	this.splitContainer3.Panel1.SuspendLayout();
        	this.splitContainer3.Panel2.SuspendLayout();
        	this.splitContainer3.SuspendLayout();
        	this.contextMenuStripNotes.SuspendLayout();
        	this.contextMenuStripPropertyAttributes.SuspendLayout();
        	this.SuspendLayout();
        	// 
        	// panelAttributesAndNotes
        	// 
        	this.panelAttributesAndNotes.Controls.Add(this.splitContainer3);
        	this.panelAttributesAndNotes.Dock = System.Windows.Forms.DockStyle.Fill;
        	this.panelAttributesAndNotes.Location = new System.Drawing.Point(0, 0);
        	this.panelAttributesAndNotes.Name = "panelAttributesAndNotes";
        	this.panelAttributesAndNotes.Size = new System.Drawing.Size(615, 720);
        	this.panelAttributesAndNotes.TabIndex = 0;
        	// 
        	// splitContainer3
        	// 
        	this.splitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
        	this.splitContainer3.Dock = System.Windows.Forms.DockStyle.Fill;
        	this.splitContainer3.Location = new System.Drawing.Point(0, 0);
        	this.splitContainer3.Name = "splitContainer3";
        	this.splitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal;
        	// 
        	// splitContainer3.Panel1
        	// 
        	this.splitContainer3.Panel1.Controls.Add(this.PropertyNotes);
        	this.splitContainer3.Panel1.Controls.Add(this.label3);
        	this.splitContainer3.Panel1.Controls.Add(this.listViewAttributes);
        	this.splitContainer3.Panel1.Controls.Add(this.label2);
        	this.splitContainer3.Panel1.Controls.Add(this.textBoxAttributeCount);
        	this.splitContainer3.Panel1.Controls.Add(this.label1);
        	// 
        	// splitContainer3.Panel2
        	// 
        	this.splitContainer3.Panel2.Controls.Add(this.Comments);
        	this.splitContainer3.Panel2.Controls.Add(this.label17);
        	this.splitContainer3.Size = new System.Drawing.Size(615, 720);
        	this.splitContainer3.SplitterDistance = 450;
        	this.splitContainer3.SplitterWidth = 2;
        	this.splitContainer3.TabIndex = 0;
        	// 
        	// PropertyNotes
        	// 
        	this.PropertyNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
        	            | System.Windows.Forms.AnchorStyles.Right)));
        	this.PropertyNotes.BackColor = System.Drawing.Color.White;
        	this.PropertyNotes.ContextMenuStrip = this.contextMenuStripNotes;
        	this.PropertyNotes.Location = new System.Drawing.Point(9, 310);
        	this.PropertyNotes.Multiline = true;
        	this.PropertyNotes.Name = "PropertyNotes";
        	this.PropertyNotes.ReadOnly = true;
        	this.PropertyNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
        	this.PropertyNotes.Size = new System.Drawing.Size(595, 133);
        	this.PropertyNotes.TabIndex = 4;
        	// 
        	// contextMenuStripNotes
        	// 
        	this.contextMenuStripNotes.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.editNotesToolStripMenuItem,
            this.toolStripSeparator1,
            this.filterBySelectionToolStripMenuItem,
            this.toolStripSeparator3,
            this.helpToolStripMenuItem1});
        	this.contextMenuStripNotes.Name = "contextMenuStripNotes";
        	this.contextMenuStripNotes.Size = new System.Drawing.Size(168, 82);
        	// 
        	// editNotesToolStripMenuItem
        	// 
        	this.editNotesToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Edit;
			this.editNotesToolStripMenuItem.Name = "editNotesToolStripMenuItem";
			this.editNotesToolStripMenuItem.Size = new System.Drawing.Size(167, 22);
			this.editNotesToolStripMenuItem.Text = "Edit Notes";
        	this.editNotesToolStripMenuItem.Click += new System.EventHandler(this.editNotesToolStripMenuItem_Click);
        	// 
        	// toolStripSeparator1
        	// 
        	this.toolStripSeparator1.Name = "toolStripSeparator1";
        	this.toolStripSeparator1.Size = new System.Drawing.Size(164, 6);
        	// 
        	// filterBySelectionToolStripMenuItem
        	// 
			this.filterBySelectionToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Filter;
        	this.filterBySelectionToolStripMenuItem.Name = "filterBySelectionToolStripMenuItem";
        	this.filterBySelectionToolStripMenuItem.Size = new System.Drawing.Size(167, 22);
        	this.filterBySelectionToolStripMenuItem.Text = "Filter By Selection";
        	this.filterBySelectionToolStripMenuItem.Click += new System.EventHandler(this.filterBySelectionToolStripMenuItem_Click);
        	// 
        	// toolStripSeparator3
        	// 
        	this.toolStripSeparator3.Name = "toolStripSeparator3";
        	this.toolStripSeparator3.Size = new System.Drawing.Size(164, 6);
        	// 
        	// helpToolStripMenuItem1
        	// 
			this.helpToolStripMenuItem1.Image = global::Lifespan.Properties.Resources.Help2;
        	this.helpToolStripMenuItem1.Name = "helpToolStripMenuItem1";
        	this.helpToolStripMenuItem1.Size = new System.Drawing.Size(167, 22);
        	this.helpToolStripMenuItem1.Text = "Help";
        	this.helpToolStripMenuItem1.Click += new System.EventHandler(this.helpToolStripMenuItem1_Click);
        	// 
        	// label3
        	// 
        	this.label3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        	this.label3.AutoSize = true;
        	this.label3.BackColor = System.Drawing.SystemColors.Control;
        	this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        	this.label3.Location = new System.Drawing.Point(6, 290);
        	this.label3.Name = "label3";
        	this.label3.Size = new System.Drawing.Size(91, 13);
        	this.label3.TabIndex = 5;
        	this.label3.Text = "Property Notes";
        	// 
        	// listViewAttributes
        	// 
        	this.listViewAttributes.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
        	            | System.Windows.Forms.AnchorStyles.Left) 
        	            | System.Windows.Forms.AnchorStyles.Right)));
        	this.listViewAttributes.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.Attribute,
            this.Value});
        	this.listViewAttributes.ContextMenuStrip = this.contextMenuStripPropertyAttributes;
        	this.listViewAttributes.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        	this.listViewAttributes.FullRowSelect = true;
        	this.listViewAttributes.GridLines = true;
        	this.listViewAttributes.HideSelection = false;
        	this.listViewAttributes.Location = new System.Drawing.Point(9, 32);
        	this.listViewAttributes.MultiSelect = false;
        	this.listViewAttributes.Name = "listViewAttributes";
        	this.listViewAttributes.Size = new System.Drawing.Size(595, 247);
        	this.listViewAttributes.TabIndex = 1;
        	this.listViewAttributes.UseCompatibleStateImageBehavior = false;
        	this.listViewAttributes.View = System.Windows.Forms.View.Details;
        	// 
        	// Attribute
        	// 
        	this.Attribute.Text = "Attribute";
        	this.Attribute.Width = 306;
        	// 
        	// Value
        	// 
        	this.Value.Text = "Value";
        	this.Value.Width = 276;
        	// 
        	// contextMenuStripPropertyAttributes
        	// 
        	this.contextMenuStripPropertyAttributes.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ToolStripMenuItemNew,
            this.ToolStripMenuItemEdit,
            this.ToolStripMenuItemCopy,
            this.ToolStripMenuItemDelete,
            this.ToolStripMenuItemBar,
            this.ToolStripMenuItemFliter,
            this.reportsToolStripMenuItem,
            this.toolStripSeparator2,
            this.helpToolStripMenuItem});
        	this.contextMenuStripPropertyAttributes.Name = "contextMenuStrip1";
        	this.contextMenuStripPropertyAttributes.Size = new System.Drawing.Size(228, 192);
        	this.contextMenuStripPropertyAttributes.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripPropertyAttributes_Opening);
        	// 
        	// ToolStripMenuItemNew
        	// 
			this.ToolStripMenuItemNew.Image = global::Lifespan.Properties.Resources.New;
        	this.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew";
        	this.ToolStripMenuItemNew.Size = new System.Drawing.Size(227, 22);
        	this.ToolStripMenuItemNew.Text = "&New Property Attribute(s)...";
        	this.ToolStripMenuItemNew.Click += new System.EventHandler(this.ToolStripMenuItemNew_Click);
        	// 
        	// ToolStripMenuItemEdit
        	// 
			this.ToolStripMenuItemEdit.Image = global::Lifespan.Properties.Resources.Edit;
        	this.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit";
        	this.ToolStripMenuItemEdit.Size = new System.Drawing.Size(227, 22);
        	this.ToolStripMenuItemEdit.Text = "&Edit Property Attribute...";
        	this.ToolStripMenuItemEdit.Click += new System.EventHandler(this.ToolStripMenuItemEdit_Click);
        	// 
        	// ToolStripMenuItemCopy
        	// 
			this.ToolStripMenuItemCopy.Image = global::Lifespan.Properties.Resources.Copy;
        	this.ToolStripMenuItemCopy.Name = "ToolStripMenuItemCopy";
        	this.ToolStripMenuItemCopy.Size = new System.Drawing.Size(227, 22);
        	this.ToolStripMenuItemCopy.Text = "&Copy Property Attribute...";
        	this.ToolStripMenuItemCopy.Click += new System.EventHandler(this.ToolStripMenuItemCopy_Click);
        	// 
        	// ToolStripMenuItemDelete
        	// 
			this.ToolStripMenuItemDelete.Image = global::Lifespan.Properties.Resources.Delete;
        	this.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete";
        	this.ToolStripMenuItemDelete.Size = new System.Drawing.Size(227, 22);
        	this.ToolStripMenuItemDelete.Text = "&Delete Property Attribute(s)...";
        	this.ToolStripMenuItemDelete.Click += new System.EventHandler(this.ToolStripMenuItemDelete_Click);
        	// 
        	// ToolStripMenuItemBar
        	// 
        	this.ToolStripMenuItemBar.Name = "ToolStripMenuItemBar";
        	this.ToolStripMenuItemBar.Size = new System.Drawing.Size(224, 6);
        	// 
        	// ToolStripMenuItemFliter
        	// 
			this.ToolStripMenuItemFliter.Image = global::Lifespan.Properties.Resources.Filter;
        	this.ToolStripMenuItemFliter.Name = "ToolStripMenuItemFliter";
        	this.ToolStripMenuItemFliter.Size = new System.Drawing.Size(227, 22);
        	this.ToolStripMenuItemFliter.Text = "Filter By Selection";
        	this.ToolStripMenuItemFliter.Click += new System.EventHandler(this.ToolStripMenuItemFliter_Click);
        	// 
        	// toolStripSeparator2
        	// 
        	this.toolStripSeparator2.Name = "toolStripSeparator2";
        	this.toolStripSeparator2.Size = new System.Drawing.Size(224, 6);
        	// 
        	// helpToolStripMenuItem
        	// 
			this.helpToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Help2;
        	this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
        	this.helpToolStripMenuItem.Size = new System.Drawing.Size(227, 22);
        	this.helpToolStripMenuItem.Text = "Help";
        	this.helpToolStripMenuItem.Click += new System.EventHandler(this.helpToolStripMenuItem_Click);
        	// 
        	// label2
        	// 
        	this.label2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        	this.label2.AutoSize = true;
        	this.label2.Location = new System.Drawing.Point(508, 9);
        	this.label2.Name = "label2";
        	this.label2.Size = new System.Drawing.Size(38, 13);
        	this.label2.TabIndex = 3;
        	this.label2.Text = "Count:";
        	// 
        	// textBoxAttributeCount
        	// 
        	this.textBoxAttributeCount.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        	this.textBoxAttributeCount.BackColor = System.Drawing.Color.White;
        	this.textBoxAttributeCount.Location = new System.Drawing.Point(552, 6);
        	this.textBoxAttributeCount.Name = "textBoxAttributeCount";
        	this.textBoxAttributeCount.ReadOnly = true;
        	this.textBoxAttributeCount.Size = new System.Drawing.Size(52, 20);
        	this.textBoxAttributeCount.TabIndex = 0;
        	// 
        	// label1
        	// 
        	this.label1.AutoSize = true;
        	this.label1.BackColor = System.Drawing.SystemColors.Control;
        	this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        	this.label1.Location = new System.Drawing.Point(6, 9);
        	this.label1.Name = "label1";
        	this.label1.Size = new System.Drawing.Size(112, 13);
        	this.label1.TabIndex = 1;
        	this.label1.Text = "Property Attributes";
        	// 
        	// Comments
        	// 
        	this.Comments.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
        	            | System.Windows.Forms.AnchorStyles.Left) 
        	            | System.Windows.Forms.AnchorStyles.Right)));
        	this.Comments.BackColor = System.Drawing.Color.White;
        	this.Comments.ContextMenuStrip = this.contextMenuStripNotes;
        	this.Comments.Location = new System.Drawing.Point(9, 27);
        	this.Comments.Multiline = true;
        	this.Comments.Name = "Comments";
        	this.Comments.ReadOnly = true;
        	this.Comments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
        	this.Comments.Size = new System.Drawing.Size(595, 234);
        	this.Comments.TabIndex = 0;
        	// 
        	// label17
        	// 
        	this.label17.AutoSize = true;
        	this.label17.BackColor = System.Drawing.SystemColors.Control;
        	this.label17.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        	this.label17.Location = new System.Drawing.Point(6, 8);
        	this.label17.Name = "label17";
        	this.label17.Size = new System.Drawing.Size(94, 13);
        	this.label17.TabIndex = 2;
        	this.label17.Text = "Surveyor Notes";
        	// 
        	// reportsToolStripMenuItem
        	// 
        	this.reportsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.propertyAttributeMatrixToolStripMenuItem});
        	this.reportsToolStripMenuItem.Name = "toolStripMenuItem1";
        	this.reportsToolStripMenuItem.Size = new System.Drawing.Size(227, 22);
        	this.reportsToolStripMenuItem.Text = "Reports";
        	// 
        	// propertyAttributeMatrixToolStripMenuItem
        	// 
        	this.propertyAttributeMatrixToolStripMenuItem.Name = "propertyAttributeMatrixToolStripMenuItem";
        	this.propertyAttributeMatrixToolStripMenuItem.Size = new System.Drawing.Size(205, 22);
        	this.propertyAttributeMatrixToolStripMenuItem.Text = "Property Attribute Matrix";
        	this.propertyAttributeMatrixToolStripMenuItem.Click += new System.EventHandler(this.propertyAttributeMatrixToolStripMenuItem_Click);
        	// 
        	// UserControlAttributesAndNotes
        	// 
        	this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        	this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        	this.Controls.Add(this.panelAttributesAndNotes);
        	this.Name = "UserControlAttributesAndNotes";
        	this.Size = new System.Drawing.Size(615, 720);
        	this.Load += new System.EventHandler(this.UserControlAttributesAndNotes_Load);
        	this.panelAttributesAndNotes.ResumeLayout(false);
        	this.splitContainer3.Panel1.ResumeLayout(false);
        	this.splitContainer3.Panel1.PerformLayout();
        	this.splitContainer3.Panel2.ResumeLayout(false);
        	this.splitContainer3.Panel2.PerformLayout();
        	this.splitContainer3.ResumeLayout(false);
        	this.contextMenuStripNotes.ResumeLayout(false);
        	this.contextMenuStripPropertyAttributes.ResumeLayout(false);
        	this.ResumeLayout(false);
        }
        #endregion

 
    }
}

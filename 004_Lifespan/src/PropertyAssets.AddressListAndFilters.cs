/*
 * Holds the property list side of the main property form. Every route that changes what is listed
 * works the same way: it edits the shared filter state on PropertyFilter (CustomFilters,
 * CurrentAssetFilter, the sort on buildquery) and then calls LoadPropertyAddressList. That method
 * clears the list, locks the search controls and starts a thread that runs
 * PropertyFilter.GetProperties. The list runs in virtual mode and reads its rows from
 * PropertyFilter.AddressItemArray, putting a loading picture in ranking cells until their text
 * arrives. Ticking a row records it per SQL user in the database, which the Selected and
 * Unselected subsets then query. Menu handlers cover log off, exit and the settings dialogs.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.DirectoryServices;
using System.Security.Principal;
using Lifespan.Business_Objects;
using static Lifespan.Business_Objects.DataDictionary;
using Lifespan.Common;
using Lifespan.Core;
using static Lifespan.Core.Utilities;
using Lifespan.Transfer_Objects;
using System.Security.Cryptography.X509Certificates;
using Microsoft.Win32;
using Lifespan.Custom_Controls;
using Lifespan.Properties;
using System.Threading;
using System.Diagnostics;

namespace Lifespan
{
    public partial class PropertyAssets : Form
    {
        /// <summary>
        /// Single entry point for reloading the list. The load uses whatever filters are set on
        /// PropertyFilter at the moment of the call, so callers must finish changing the filters
        /// before calling it.
        /// </summary>
        public void LoadPropertyAddressList()
        {
            // Runs before the busy check, so the ratings thread is stopped even when this call
            // then returns without loading.
            PropertyFilter.StopPropertyRatingsThread();
            // Only one load may run at a time. A second call shows a message and returns, and any
            // filters the caller has just changed stay set but are not applied until the next
            // load.
            if (PropertyAddressList != null && PropertyAddressList.IsAlive)
            {
                MessageBox.Show("The property address list is currently loading please wait until it completes", "Busy please wait",
                    MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
        
            // Clearing first keeps the old rows from showing beside results for the new filters
            // while the thread fills the array.
            ClearPropertyList();
            if (ge != null)
                ge();
            // These controls can start another load or change the filters, so they are turned off
            // during the load. This method never turns them back on.
            buttonRefresh.Enabled = false;
            buttonSelected.Enabled = false;
            buttonUnselected.Enabled = false;
            buttonFind.Enabled = false;
            buttonSmartSearch.Enabled = false;
            buttonSort.Enabled = false;
            buttonAll.Enabled = false;
            SubsetList.Enabled = false;
            SubsetType.Enabled = false;
            PasteUprnsToolStripMenuItem.Enabled = false;
            // The summary panel is only hooked up when the lower panel is shown. Removing the
            // handler before adding it keeps exactly one subscription, so repeated reloads do not
            // call PropertyFilter_StatsticsCalculated twice. When the panel is collapsed the
            // handler is only removed.
            if (!splitContainer2.Panel2Collapsed)
            {
                SummaryPanel.Visible = false;
                PropertyFilter.StatsticsCalculated -= PropertyFilter_StatsticsCalculated;
                PropertyFilter.StatsticsCalculated += PropertyFilter_StatsticsCalculated;
            }
            else
            {
                PropertyFilter.StatsticsCalculated -= PropertyFilter_StatsticsCalculated;
            }
        
            PropertyFilterDescription.Text = "Waiting for the database to return results...";
            // With IsBackground false this is a foreground thread, so the process keeps running
            // until GetProperties returns, even after the form closes.
            PropertyAddressList = new Thread(PropertyFilter.GetProperties);
            PropertyAddressList.Name = "Loading the property list";
            PropertyAddressList.IsBackground = false;
            PropertyAddressList.Start();
        }

        /// <summary>
        /// Applies a saved filter picked in the filter manager. When called from another thread it
        /// goes through Invoke, which runs it on the UI thread and blocks the caller until it
        /// finishes. It then puts the container's custom filters, asset filters and design on
        /// PropertyFilter, replacing the current ones, and reloads.
        /// </summary>
        public void LoadFilter(CustomFilterDesign cfd, CustomFilterContainer cfc)
        {
            if (InvokeRequired)
            {
                LoadFilterCall cb = LoadFilter;
                Invoke(cb, new object[] { cfd, cfc });
            }
            else
            {
                PropertyFilter.CustomFilters = cfc.CustomFilters;
                PropertyFilter.CurrentAssetFilter = cfc.AssetFilters;
                PropertyFilter.CurrentCustomFilterDesign = cfd;
                LoadPropertyAddressList();
            }
        }

        /// <summary>
        /// Virtual mode handler. The list asks for each visible row by index, and the row is
        /// returned straight from PropertyFilter.AddressItemArray, so the array must have an entry
        /// at every index the list reports. The rest only runs when AutoRank is on and manages a
        /// loading picture in the ranking column of that row.
        /// </summary>
        private void dynamicPropertyList_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            e.Item = PropertyFilter.AddressItemArray[e.ItemIndex];
            if (e.Item!=null && e.ItemIndex > -1 && e.Item.SubItems.Count >= 4 && PropertyFilter.AutoRank) 
            {
                DynamicListView list = (DynamicListView) sender;

                // An empty ranking cell means the rating has not been worked out yet, so a loading
                // picture is shown there. Once text is present, the else branch removes it.
                if (string.IsNullOrEmpty(e.Item.SubItems[propertyRankingColumnHeader.Index].Text))
                {
                    // The list asks for the same item again on every repaint and scroll, so this
                    // check stops a second picture being stacked on a cell that already has one.
                    if (!list.ControlExists(propertyRankingColumnHeader.Index, e.ItemIndex))
                    {
                        Rectangle subItemRect = dynamicPropertyList.GetSubItemBounds(PropertyFilter.AddressItemArray[e.ItemIndex], propertyRankingColumnHeader.Index);

                        // Check if the control is being scrolled in to view, only allow the updater bar to appear if its in view
                        if (dynamicPropertyList.HeaderStyle == ColumnHeaderStyle.None || subItemRect.Top >= dynamicPropertyList.Font.Height)
                        { // Check if the Y offset is within the client area
                            // Together with the header check above, a picture is only added to
                            // rows whose cell top falls between the header and the bottom of the
                            // client area. For example, with a font height of 13 a cell whose top
                            // is 5 sits under the header and is skipped.
                            if (subItemRect.Top <= dynamicPropertyList.ClientRectangle.Height)
                            {
                                PictureBox pic = new PictureBox();
                                pic.SizeMode = PictureBoxSizeMode.Zoom;
                                pic.BackColor = Color.FromKnownColor(KnownColor.Transparent);
                                pic.Parent = list;
                                // The name carries the column and row, e.g.
                                // "PropertyRankingLoadingImageCol3Row12", so each cell's picture
                                // has its own name.
                                pic.Name = "PropertyRankingLoadingImageCol" + propertyRankingColumnHeader.Index + "Row" + e.ItemIndex;
                                pic.Image = Resources.loading;
                                list.AddEmbeddedControl(pic, propertyRankingColumnHeader.Index, e.ItemIndex, DockStyle.Fill);
                            }
                        }
                    }
                }
                else
                {
                    // Runs on every retrieval of a row whose ranking text is filled in, asking the
                    // list to drop any picture embedded at that cell.
                    List<DynamicListView.ForRemoval> removeList = new List<DynamicListView.ForRemoval>();
                    removeList.Add(new DynamicListView.ForRemoval(propertyRankingColumnHeader.Index, e.ItemIndex));
                    list.RemoveEmbeddedControl(removeList);
                }
            }
        }

        /// <summary>
        /// Keeps currentPropertyCode in step with the single selected row. With no selection, or
        /// more than one, it returns early and leaves the previous code in place. The row's Tag
        /// must be integer text, or Convert.ToInt32 throws. buttonSort_Click also calls this
        /// directly after an in-memory sort.
        /// </summary>
        private void dynamicPropertyList_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (ge != null)
                ge();
            if (sender is DynamicListView)
            {
                if (((DynamicListView) sender).SelectedIndices.Count == 0)
                    return;
                if (((DynamicListView)sender).SelectedIndices.Count > 1)  //return not supporting multiple selections
                    return;
                int index = ((DynamicListView)sender).SelectedIndices[0];
                // After an in-memory sort the selected index stays the same but the item at that
                // index can change, so the code is always re-read from the item rather than kept.
                currentPropertyCode = Convert.ToInt32(((DynamicListView) sender).Items[index].Tag.ToString());
                trainingToolStripMenuItem.Enabled = true;
                if (gd != null)
                    gd(Convert.ToInt32(((DynamicListView) sender).Items[index].Tag.ToString()));
            }
        }

        /// <summary>
        /// Saves the tick state of a row for the current SQL user. These rows are what SubsetType
        /// entries 10 and 11 filter on.
        /// </summary>
        private void dynamicPropertyList_ItemChecked(object sender, ItemCheckedEventArgs e)
        {
            string uprn = SqlHelpers.SafeSqlLiteral(e.Item.Tag.ToString());
            // IF NOT EXISTS keeps a single row per user and property when an already-ticked
            // property raises the event again. Unticking deletes the row.
            if (e.Item.Checked)
                server.Execute("IF NOT EXISTS (select [UserName] from [Property Details - Selected Properties - List] where [UserName]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) +"' AND [PropertyCode]='" + uprn + "') BEGIN insert into [Property Details - Selected Properties - List] ([UserName],[PropertyCode]) VALUES('" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "','" + uprn + "') END");
            else
                server.Execute("delete from [Property Details - Selected Properties - List] where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "' AND [PropertyCode]='" + uprn + "'");
        }

        /// <summary>
        /// Callback for FormFindProperty. It selects the row, gives the list focus and scrolls the
        /// row into view.
        /// </summary>
        private void SelectPropertyIndex(int index)
        {
            if (index > dynamicPropertyList.Items.Count)
            {
                MessageBox.Show("The selected index exceeds the list size", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            dynamicPropertyList.Items[index].Selected = true;
            dynamicPropertyList.Select();
            dynamicPropertyList.EnsureVisible(index);
        }

        private void buttonFind_Click(object sender, EventArgs e)
        {
            FormFindProperty frm = new FormFindProperty();
            frm.HightLightPropertyIndex += SelectPropertyIndex;
            frm.ShowDialog();
        }

        /// <summary>
        /// A fixed preset rather than an all-inclusive one. Estates and blocks are included and
        /// non-dwellings are not, and leased, sold, demolished, transferred and both expired groups
        /// are excluded. Subset type 0 instead includes everything.
        /// </summary>
        private void buttonAll_Click(object sender, EventArgs e)
        {
            PropertyFilter.InitialiseFilters();
            PropertyFilter.CurrentAssetFilter.IncludeEstate = true;
            PropertyFilter.CurrentAssetFilter.IncludeBlock = true;
            PropertyFilter.CurrentAssetFilter.IncludeNonDwelling = false;
            PropertyFilter.CurrentAssetFilter.ExcludeLeased = true;
            PropertyFilter.CurrentAssetFilter.ExcludeSold = true;
            PropertyFilter.CurrentAssetFilter.ExcludeDemolished = true;
            PropertyFilter.CurrentAssetFilter.ExcludeTransfered = true;
            PropertyFilter.CurrentAssetFilter.ExcludeExpired1 = true;
            PropertyFilter.CurrentAssetFilter.ExcludeExpired2 = true;
            LoadPropertyAddressList();
        }

        private void buttonSelected_Click(object sender, EventArgs e)
        {
            // Setting SelectedIndex to the value it already holds does not raise
            // SelectedIndexChanged. In that case the handler is called directly so the Selected
            // list still reloads.
            if (SubsetType.SelectedIndex == 10)
            {
                SubsetType_SelectedIndexChanged(sender, e);
            }
            else
            {
                SubsetType.SelectedIndex = 10;
            }
        }

        private void buttonUnselected_Click(object sender, EventArgs e)
        {
            // Same approach for the Unselected subset at index 11.
            if (SubsetType.SelectedIndex == 11)
            {
                SubsetType_SelectedIndexChanged(sender,e);
            }
            else
            {
                SubsetType.SelectedIndex=11;
            }
        }

        private void buttonFilter_Click(object sender, EventArgs e)
        {
            // Opened without blocking, so the user can run several searches while the form stays
            // open. Each SearchNow reloads the list.
            FilterSearch frm = new FilterSearch();
            frm.SearchNow += LoadPropertyAddressList;
            frm.Show();
        }

        private void buttonCustomFilter_Click(object sender, EventArgs e)
        {
            CustomFilters frm = new CustomFilters();
            frm.SearchNow += LoadPropertyAddressList;
            frm.Show();
        }

        private void buttonRefresh_Click(object sender, EventArgs e)
        {
            LoadPropertyAddressList();
        }

        private void SubsetType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Picking a subset type clears every filter at once. For most types the list is not
            // reloaded until a value is picked or typed in SubsetList.
            PropertyFilter.InitialiseFilters();
            SubsetList.Visible = true;
            SubsetList.DropDownStyle = ComboBoxStyle.DropDownList;
            SurveyModuleItem vpa = new SurveyModuleItem(LifespanDataSets.PropertyAddress);

            // Entries 0, 10 and 11 apply a filter and reload at once and hide SubsetList. The
            // others only fill SubsetList and wait for SubsetList_SelectedIndexChanged or
            // SubsetList_KeyUp.
            switch (SubsetType.SelectedIndex)
            {
                case 0:
                    SubsetList.Visible = false;
                    PropertyFilter.InitialiseFilters();
                    // Entry 0 sets every include flag true and every exclude flag false, giving
                    // the widest possible list.
                    PropertyFilter.CurrentAssetFilter.IncludeEstate = true;
                    PropertyFilter.CurrentAssetFilter.IncludeBlock = true;
                    PropertyFilter.CurrentAssetFilter.IncludeDwelling = true;
                    PropertyFilter.CurrentAssetFilter.IncludeNonDwelling = true;
                    PropertyFilter.CurrentAssetFilter.IncludeSurveyed = true;
                    PropertyFilter.CurrentAssetFilter.IncludeCloned= true;
                    PropertyFilter.CurrentAssetFilter.IncludePartialCloned=true;
                    PropertyFilter.CurrentAssetFilter.IncludeAddressOnly=true;
                    PropertyFilter.CurrentAssetFilter.IncludeEditedCopy = true;
                    PropertyFilter.CurrentAssetFilter.ExcludeOther = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeLeased = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeSold = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeDemolished = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeTransfered = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeExpired1 = false;
                    PropertyFilter.CurrentAssetFilter.ExcludeExpired2 = false;
                    LoadPropertyAddressList();                    
                    break;

                case 1:
                    // Each of entries 1 to 4 lists names with their codes.
                    // SubsetList_SelectedIndexChanged later passes the picked text to
                    // GetFieldValue of the matching code field to build an equality filter.
                    SubsetList.SQLPopulate = "SELECT DistrictName, DistrictCode FROM [SURVEYS - DISTRICTS] ORDER BY DistrictName";
                    break;

                case 2:
                    SubsetList.SQLPopulate = "SELECT EstateName, EstateCode FROM [SURVEYS - ESTATES] ORDER BY EstateName";
                    break;

                case 3:
                    SubsetList.SQLPopulate = "SELECT BlockName, BlockCode FROM [SURVEYS - BLOCKS] ORDER BY BlockName";
                    break;

                case 4:
                    SubsetList.SQLPopulate = "SELECT ArchetypeName, ArchetypeCode FROM [SURVEYS - ARCHETYPES] ORDER BY ArchetypeName";
                    break;

                case 5:
                case 6:
                    // Reference and address searches share one editable list, filled with this
                    // user's earlier searches newest first. The text is cleared so the user starts
                    // with an empty box.
                    SubsetList.DropDownStyle = ComboBoxStyle.DropDown;
                    SubsetList.SQLPopulate = "SELECT SearchString FROM [SEARCH LIST] WHERE (ProcName = 'PROPERTY DETAILS - SUBSET' AND UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ORDER BY Time DESC";
                    SubsetList.Text = "";
                    break;

                case 7:
                    // Street names come from the same dbo.fnGetStreetName call on Address1 that
                    // the street filter uses, so a picked value matches the filter's output
                    // exactly.
                    SubsetList.SQLPopulate = "SELECT DISTINCT dbo.fnGetStreetName(Address1) AS Street FROM [Surveys - Properties] ORDER BY dbo.fnGetStreetName(Address1)";
                    break;

                case 8:
                    SubsetList.SQLPopulate = "SELECT DISTINCT Town FROM dbo.[Surveys - Properties] WHERE (Town <> '')";
                    break;

                case 9:
                    // Postcode is editable so a partial postcode can be typed and run with Enter
                    // in SubsetList_KeyUp.
                    SubsetList.DropDownStyle = ComboBoxStyle.DropDown;
                    SubsetList.SQLPopulate = "SELECT DISTINCT Postcode FROM dbo.[Surveys - Properties] WHERE (Postcode <> '')";
                    SubsetList.Text = "";
                    break;
                case 10: //Selected
                    SubsetList.Visible = false;
                    // Limits the list to the property codes the current user has ticked, as stored
                    // by dynamicPropertyList_ItemChecked. "Selected Properties" is passed as the
                    // filter's label.
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, (" [Surveys - Properties].[PropertyCode] IN (select [Property Details - Selected Properties - List].PropertyCode FROM [Property Details - Selected Properties - List] WHERE [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) +"') "), "Selected Properties"));
                    LoadPropertyAddressList();
                    break;
                case 11: //Unselected
                    SubsetList.Visible = false;
                    // The reverse of entry 10. NOT IN keeps every property the user has not
                    // ticked.
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, (" [Surveys - Properties].[PropertyCode] NOT IN (select [Property Details - Selected Properties - List].PropertyCode FROM [Property Details - Selected Properties - List] WHERE [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) +"') "), "Unselected Properties"));                    
                    LoadPropertyAddressList();
                    break;
            }

        }

        private void SubsetList_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Returns when no row is picked, so typed text in an editable list is left to
            // SubsetList_KeyUp.
            if (SubsetList.SelectedComboRowsItem.Count == 0) return;
            CreateSqlServer();
            // Filters are rebuilt from scratch each time, so picking a new value replaces the
            // previous subset filter rather than adding to it.
            PropertyFilter.InitialiseFilters();
            SurveyModuleItem vpa = new SurveyModuleItem(LifespanDataSets.PropertyAddress);

            switch (SubsetType.SelectedIndex)
            {
                case 1:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("DistrictCode"), DataDictionary.EqualTo, vpa.GetFieldItem("DistrictCode").GetFieldValue(SubsetList.Text)));
                    break;
                case 2:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("EstateCode"), DataDictionary.EqualTo, vpa.GetFieldItem("EstateCode").GetFieldValue(SubsetList.Text)));
                    break;
                case 3:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("BlockCode"), DataDictionary.EqualTo, vpa.GetFieldItem("BlockCode").GetFieldValue(SubsetList.Text)));
                    break;
                case 4:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("ArchetypeCode"), DataDictionary.EqualTo, vpa.GetFieldItem("ArchetypeCode").GetFieldValue(SubsetList.Text)));
                    break;
                case 5:
                    // A contains match: the text "12" also matches UPRNs such as "4120". The text
                    // is escaped for LIKE before it is wrapped in the % signs.
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "[Surveys - Properties].[UPRN] like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(SubsetList.Text) + "%'", SubsetType.Text + " '" + SubsetList.Text + "'"));
                    break;
                case 6:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(SubsetList.Text) + "%'", SubsetType.Text + " '" + SubsetList.Text + "'"));
                    break;
                case 7:
                    // Uses the first column of the picked row rather than the box text, compared
                    // through the same street function that filled the list.
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "dbo.fnGetStreetName([Surveys - Properties].[Address1])='" + SqlHelpers.SafeSqlLiteral(SubsetList.SelectedComboRowsItem[0].ToString()) + "'", SubsetType.Text + " Equal To '" + SubsetList.SelectedComboRowsItem[0].ToString() + "'"));
                    break;
                case 8:
                    // Town and postcode use the picked text as both parts of the FieldValue,
                    // because their lists carry no separate code.
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("Town"), DataDictionary.EqualTo, new FieldValue(SubsetList.Text, SubsetList.Text)));
                    break;
                case 9:
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, vpa, vpa.GetFieldItem("Postcode"), DataDictionary.EqualTo, new FieldValue(SubsetList.Text, SubsetList.Text)));
                    break;
            }
            // Only reference and address searches are saved, because only those two types read
            // their lists from [SEARCH LIST].
            if (SubsetType.SelectedIndex == 5 || SubsetType.SelectedIndex == 6)
                RecordSubsetSearch(SubsetList.Text);
            LoadPropertyAddressList();
        }

        /// <summary>
        /// Keeps a reference or address search of the subset box in [SEARCH LIST] for this user, once, with the time
        /// it was last made, so the box (and the smart and filter searches) offer it again, newest first.
        /// </summary>
        private void RecordSubsetSearch(string text)
        {
            // Deleting and then inserting in one batch leaves a single row per search text with a
            // fresh time, which moves a repeated search to the top. References and addresses are
            // stored under the same ProcName, so both types show a single mixed history.
            server.Execute("DELETE FROM [SEARCH LIST] WHERE ProcName = 'PROPERTY DETAILS - SUBSET' AND UserName = @UserName AND SearchString = @SearchString; " +
                "INSERT INTO [SEARCH LIST] (ProcName, SearchString, [Time], UserName) VALUES ('PROPERTY DETAILS - SUBSET', @SearchString, GETDATE(), @UserName)",
                new System.Data.SqlClient.SqlParameter("@UserName", SystemSettings.SQLUsername), new System.Data.SqlClient.SqlParameter("@SearchString", text));
        }

        /// <summary>
        /// Runs a typed search when key code 13 (Keys.Enter in Windows Forms) is released in an
        /// editable list with no row picked and some text entered.
        /// </summary>
        private void SubsetList_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyValue == 13 && SubsetList.DropDownStyle == ComboBoxStyle.DropDown && SubsetList.SelectedComboRowsItem.Count == 0 && !string.IsNullOrEmpty(SubsetList.Text))
            {
                if (SubsetType.SelectedIndex == 5 | SubsetType.SelectedIndex == 6 | SubsetType.SelectedIndex == 9)
                {
                    PropertyFilter.InitialiseFilters();
                    SurveyModuleItem vpa = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
                    CreateSqlServer();
                    switch (SubsetType.SelectedIndex)
                    {
                        case 5:
                            PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "[Surveys - Properties].[UPRN] like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(SubsetList.Text) + "%'", SubsetType.Text + " '" + SubsetList.Text + "'"));
                            break;
                        case 6:
                            PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(SubsetList.Text) + "%'", SubsetType.Text + " '" + SubsetList.Text + "'"));
                            break;
                        case 9:
                            // Postcode uses a prefix match here, unlike the contains match for
                            // references and addresses. "AB1" matches "AB1 2CD" but not "XAB1".
                            PropertyFilter.CustomFilters.Add(new ConventionalFilter(vpa, "[Surveys - Properties].[Postcode] like '" + SqlHelpers.SafeSqlLikeClauseLiteral(SubsetList.Text) + "%'", SubsetType.Text + "='" + SubsetList.Text + "'"));
                            break;
                    }
                    // Postcodes are not saved, because the postcode list is read from the
                    // properties table and not from the search history.
                    if (SubsetType.SelectedIndex != 9)
                        RecordSubsetSearch(SubsetList.Text);
                    LoadPropertyAddressList();
                }
            }
        }

        /// <summary>
        /// Ranking sorts are done in memory on the loaded array. Any other sort is set on the query
        /// builder and the list is reloaded from the database.
        /// </summary>
        private void buttonSort_Click(object sender, EventArgs e)
        {
            FormSortCondition frm = new FormSortCondition();
            if (frm.ShowDialog() == DialogResult.OK)
            {
                if (frm.IsRanking)
                {
                    // With no loaded rows a ranking sort does nothing, and the ratings thread is
                    // left as it was.
                    if (PropertyFilter.AddressItemArray != null && PropertyFilter.AddressItemArray.Length > 0)
                    {
                        // The ratings thread is stopped before Array.Sort reorders the items it
                        // works on, then restarted from the sorted array with the current
                        // QueryFilter.
                        PropertyFilter.StopPropertyRatingsThread();
                        AddressItemArrayComparer compare = new AddressItemArrayComparer();
                        Cursor.Current = Cursors.WaitCursor;
                        if (frm.IsAscendingOrder)
                        {
                            compare.OrderOfSort = SortOrder.Ascending;
                        }
                        else
                        {
                            compare.OrderOfSort = SortOrder.Descending;
                        }

                        // The comparer sorts on the ranking sub-item, ascending or descending as
                        // chosen in the dialog.
                        compare.SubItemIndex = propertyRankingColumnHeader.Index;
                        Array.Sort<ListViewItem>(PropertyFilter.AddressItemArray, compare); // Sort the array
                        dynamicPropertyList.Refresh();
                        PropertyFilter.StartPropertyRatingsThread(propertyRankingColumnHeader.Index, PropertyFilter.QueryFilter, true);
                        dynamicPropertyList_SelectedIndexChanged(dynamicPropertyList, EventArgs.Empty);
                        Cursor.Current = Cursors.Default;
                    }
                }
                else
                {
                    // Stores the chosen criteria on PropertyFilter.buildquery. They take effect
                    // through the reload that follows.
                    PropertyFilter.buildquery.RawSort(frm.SortCriteria);
                    LoadPropertyAddressList();     
                }                       
            }
            frm.Close();
        }

        private void buttonSmartSearch_Click(object sender, EventArgs e)
        {
            SmartSearch frm = new SmartSearch();
            frm.ShowDialog();
            // Redraws the list after the dialog closes so any changes it made to the loaded items
            // become visible.
            dynamicPropertyList.Refresh();
        }

        private void SaveFilterCriteria(object sender, EventArgs e)
        {
            // The Save Filter menu entry opens the same custom filter form as the toolbar button.
            buttonCustomFilter_Click(new object(), new EventArgs());
        }

        /// <summary>
        /// One handler for every entry in the filter context menu. The "Clear All Filters" text
        /// marks the clear-all entry, and an entry tagged with a CustomFilter removes just that
        /// filter. Any other entry is the asset filter entry, which resets the asset filter to its
        /// defaults. Each of these then reloads the list.
        /// </summary>
        private void RemoveFilterCriteria(object sender, EventArgs e)
        {
            ToolStripMenuItem clicked = (ToolStripMenuItem)sender;
            if (string.Equals(clicked.Text, "Clear All Filters"))
            {
                PropertyFilter.InitialiseFilters();
            }
            else
            {
                if (clicked.Tag is CustomFilter)
                {
                    PropertyFilter.CustomFilters.Remove((CustomFilter)clicked.Tag);
                }
                else
                {
                    PropertyFilter.CurrentAssetFilter.SetToDefaults();                    
                }
            }
            LoadPropertyAddressList();
        }

        private void contextFilterCriteria_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // When no filter is active the menu is not shown at all.
            if (PropertyFilter.CustomFilters.Count == 0 && PropertyFilter.CurrentAssetFilter.IsDefaulted == true)
            {
                e.Cancel = true;
                return;
            }
            // The menu is rebuilt on every opening, so each entry's Tag points to the filter
            // object that is current now. Removing by Tag depends on this.
            contextFilterCriteria.Items.Clear();
            if (PropertyFilter.CustomFilters.Count > 0 || PropertyFilter.CurrentAssetFilter.IsDefaulted==false)
            {
                ToolStripMenuItem saveFilter = new ToolStripMenuItem("Save Filter", Resources.Filter, SaveFilterCriteria);
                ToolStripMenuItem clearAllFilters = new ToolStripMenuItem("Clear All Filters", Resources.Delete, RemoveFilterCriteria);
                contextFilterCriteria.Items.Add(saveFilter);
                contextFilterCriteria.Items.Add(clearAllFilters);
                contextFilterCriteria.Items.Add(new ToolStripSeparator());
            }            

            for (int i = 0; i < PropertyFilter.CustomFilters.Count; i++)
            {
                ToolStripMenuItem tmi = new ToolStripMenuItem(PropertyFilter.CustomFilters[i].BuildHumanQuery(), Resources.Delete, RemoveFilterCriteria);
                tmi.Tag = PropertyFilter.CustomFilters[i];
                contextFilterCriteria.Items.Add(tmi);
            }

            if (! PropertyFilter.CurrentAssetFilter.IsDefaulted)
            {
                ToolStripMenuItem tmi = new ToolStripMenuItem(PropertyFilter.CurrentAssetFilter.BuildHumanQuery(), Resources.Delete, RemoveFilterCriteria);
                tmi.Tag = PropertyFilter.CurrentAssetFilter;
                contextFilterCriteria.Items.Add(tmi);
            }
            e.Cancel = false;

        }

        /// <summary>
        /// SearchNow is only wired up while the modal manager is open and is removed afterwards, so
        /// later events from that form no longer reach LoadFilter.
        /// </summary>
        private void openFilterManagerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CustomFilter_Manage frm = new CustomFilter_Manage();
            frm.SearchNow += LoadFilter;
            frm.ShowDialog();
            frm.SearchNow -= LoadFilter;
        }

        /// <summary>
        /// Logging off stops the ratings thread, hides and empties the form, and disposes
        /// ReviewForm before asking for a login again on the same loginFrm instance.
        /// </summary>
        private void logOffToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PropertyFilter.StopPropertyRatingsThread();
            Hide();
            ClearPropertyList();
            labelAllPropertiesCount.Text = "0";
            labelPropertyListCount.Text = "0";
            ReviewForm.Dispose();

            DialogResult loginResult = loginFrm.ShowDialog();
            if (loginResult == DialogResult.OK)
            {
                //Login Succeeded.
                this.server = Core.Utilities.CreateSqlServer();

                // After a successful login, the new connection is set on server before
                // PropertyAssets_Load and the list load run, so both use it.
                PropertyAssets_Load(this, new EventArgs());
                // At start the list loads when the Decent Homes version is first chosen; on a new
                // log on the version is unchanged, so the list is loaded here.
                LoadPropertyAddressList();
                Show();
                // A new thread runs ShowReviewNotification. Threads are foreground by default, so
                // this one keeps the process running until it ends.
                Thread t = new Thread(ShowReviewNotification);
                t.Name = "ShowReviewNotification";
                t.Start();
            }
            else
            {
                // If the login is cancelled, both the login form and this form are disposed.
                loginFrm.Dispose();
                Dispose();
            }
          
        }

        private void exitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The ratings thread is stopped before Close so it is not left running against a
            // closing form.
            PropertyFilter.StopPropertyRatingsThread();
            this.Close();
        }

        /// <summary>
        /// Shared handler for the location menu entries. It ignores any sender whose runtime type
        /// name is not exactly ToolStripMenuItem, which also rules out subclasses.
        /// </summary>
        private void SettingsPropertyAssets(object sender, EventArgs e)
        {
            if (!sender.GetType().ToString().Equals("System.Windows.Forms.ToolStripMenuItem"))
                return;

            ToolStripMenuItem toolMenuItem = (ToolStripMenuItem) sender;
            LocationDescription loc;
            // The Tag string picks the location, and the match is case-sensitive. A tag of
            // "Estate" opens the settings for LocationDescription.Estate, while "estate" or any
            // unlisted tag throws.
            switch (toolMenuItem.Tag.ToString())
            {
                case "District":
                    loc = LocationDescription.District;
                    break;
                case "Archetype":
                    loc = LocationDescription.Archetype;
                    break;
                case "Estate":
                    loc = LocationDescription.Estate;
                    break;
                case "Block":
                    loc = LocationDescription.Block;
                    break;
                case "Analysis1":
                    loc = LocationDescription.Analysis1;
                    break;
                case "Analysis2":
                    loc = LocationDescription.Analysis2;
                    break;
                case "Analysis3":
                    loc = LocationDescription.Analysis3;
                    break;
                case "Analysis4":
                    loc = LocationDescription.Analysis4;
                    break;
                default:
                    throw new Exception("Invalid selection \"" + toolMenuItem.Tag.ToString() + "\" for settings Property Attributes Location Description");
            }
            FormSettingsPropertyAssets frm = new FormSettingsPropertyAssets();
            frm.LoadFormData(loc);
            frm.ShowDialog();
           
        }

        private void logoToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsOrganisationLogo frm = new FormSettingsOrganisationLogo();
            frm.ShowDialog();
           
        }

        private void customiseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsCustomize frm = new FormSettingsCustomize();
            // The customise dialog calls ApplyCustomizations through UpdateParentControl so the
            // changes show on this form.
            frm.UpdateParentControl += ApplyCustomizations;
            frm.ShowDialog();
        }

        private void folderPathsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsApplicationFolder frm = new FormSettingsApplicationFolder();
            frm.ShowDialog();
           
        }

        private void manageUsersToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsUserAccounts frm = new FormSettingsUserAccounts();
            frm.ShowDialog();
           
        }

        private void changePasswordToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsChangePassword frm = new FormSettingsChangePassword();
            frm.ShowDialog();
           
        }

        private void showReviewNotificationOnLoginToolStripMenuItem_CheckedChanged(object sender, EventArgs e)
        {
            // Every check or uncheck is written straight into SystemSettings, with no separate
            // save step.
            SystemSettings.ShowReviewNotificationsOnStartup =
                showReviewNotificationOnLoginToolStripMenuItem.Checked;
        }
    }
}

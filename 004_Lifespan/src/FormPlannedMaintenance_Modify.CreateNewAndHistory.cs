/*
 * Validates the planned-maintenance entry form and, when every required field passes, rewrites one
 * component's maintenance records for one or more properties inside a single database transaction.
 * CreateNewPlannedMaintenance checks the fields in a fixed order and works out which properties
 * the change applies to. It then deletes the component's existing header and data rows and inserts
 * a header row per property. After that it writes a repair row and/or a run of repeating
 * replacement rows per property, plus one history entry each. HistoryFormatMaintenanceFields,
 * HistoryFindMaintenanceDescription and GetScaffoldDetails build the history text from lookup
 * tables. The form-level server connection, PropertyCode and intSurveyYear are shared by these
 * methods, and LoadFormData must set the property code and edit mode before the form is used.
 */
using System;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using static Lifespan.Core.Utilities;

namespace Lifespan
{
    public partial class FormPlannedMaintenance_Modify : Form
    {

        #region FormProcedures

        //----------------------------------------------------------------
        // PURPOSE: To create a new 'Planned Maintenance' task
        //----------------------------------------------------------------
        private bool CreateNewPlannedMaintenance()
        {
            // The three required selections are read straight from the combo lists; DataObject[0]
            // of each supplies the group, item and current material codes used later, and a
            // missing selection leaves the variable null.
            var MaterialArray = MaterialList.SelectedIndex < 0 ? null : MaterialList.Items[MaterialList.SelectedIndex] as ComboObjects;
            var GroupArray = Group.SelectedIndex < 0 ? null : Group.Items[Group.SelectedIndex] as ComboObjects;
            var ItemArray = Item.SelectedIndex < 0 ? null : Item.Items[Item.SelectedIndex] as ComboObjects;
           
            ComboObjects newMaterialArray = null;
            ComboObjects ratesDataArray = null;

            var maintData = new MaintenanceData();

            string strSearchTableHeader;
            string strSearchTableData;
            string strFields;
            string strValues;
            string strCriteria;
            string strCriteriaData;
            string strActionType = "";

            var history = new History();

            // Validation keeps only the first failure: every later check sets focus and a reason
            // only while booSuccess is still true. For example, with Group and MaterialList both
            // empty, focus goes to Group and the message is "Invalid Location".
            bool booSuccess = true;
            string strFailReason = "";

            if (string.IsNullOrEmpty(Type.Text))
            {
                Type.Focus();
                booSuccess = false;
                strFailReason = "Invalid Type";
            }
            if (string.IsNullOrEmpty(Group.Text))
            {
                if (booSuccess)
                {
                    Group.Focus();
                    booSuccess = false;
                    strFailReason = "Invalid Location";
                }
            }
            if (string.IsNullOrEmpty(Item.Text))
            {
                if (booSuccess)
                {
                    Item.Focus();
                    booSuccess = false;
                    strFailReason = "Invalid Component";
                }
            }
            if (string.IsNullOrEmpty(MaterialList.Text))
            {
                if (booSuccess)
                {
                    MaterialList.Focus();
                    booSuccess = false;
                    strFailReason = "Invalid Material";
                }
            }
            if (string.IsNullOrEmpty(ActionType.Text))
            {
                if (booSuccess)
                {
                    ActionType.Focus();
                    booSuccess = false;
                    strFailReason = "Invalid Action";
                    strActionType = "";
                }
            }
            else
            {
                if (booSuccess)
                {
                    // strActionType stays empty if an earlier field failed, so neither the repair
                    // nor the replace checks below run in that case and the first failure already
                    // found is the one reported.
                    strActionType = ActionType.Text;
                }
            }

            if (strActionType == "Repair and Replace" || strActionType == "Repair Only")
            {
                if (string.IsNullOrEmpty(RatesDataList.Text))
                {
                    if (booSuccess)
                    {
                        RatesDataList.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Repair Description";
                    }
                }

                if (string.IsNullOrEmpty(RepairCondition.Text))
                {
                    if (booSuccess)
                    {
                        RepairCondition.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Condition Code";
                    }
                }

                if (string.IsNullOrEmpty(RepairPriority.Text))
                {
                    if (booSuccess)
                    {
                        RepairPriority.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Priority Code";
                    }
                }

                if (string.IsNullOrEmpty(RepairYear.Text))
                {
                    if (booSuccess)
                    {
                        RepairYear.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Year of Repair";
                    }
                }

                if (string.IsNullOrEmpty(RepairUOM.Text))
                {
                    if (booSuccess)
                    {
                        // UOM and unit cost have no single control to focus, so the matching tab
                        // page is brought forward instead.
                        TabControlSetFocus("Repair");
                        booSuccess = false;
                        strFailReason = "Invalid UOM";
                    }
                }

                // These checks reject empty values, text that is not a number, and values of
                // zero or less.
                if (string.IsNullOrEmpty(RepairQuantity.Text) || !IsPositiveInt(RepairQuantity.Text))
                {
                    if (booSuccess)
                    {
                        RepairQuantity.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Quantity";
                    }
                }

                if (string.IsNullOrEmpty(RepairUnitCost.Text) || !IsPositiveDecimal(RepairUnitCost.Text))
                {
                    if (booSuccess)
                    {
                        TabControlSetFocus("Repair");
                        booSuccess = false;
                        strFailReason = "Invalid Unit Cost";
                    }
                }

                if (string.IsNullOrEmpty(RepairCost.Text) || !IsPositiveDecimal(RepairCost.Text))
                {
                    if (booSuccess)
                    {
                        RepairCost.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Total Cost";
                    }
                }

                // The scaffold quantity and cost are only required when a scaffold is chosen; the
                // code treats the code "0.00.0" as no scaffold.
                if (RepairScaffoldCode != "0.00.0")
                {
                    if (string.IsNullOrEmpty(RepairScaffoldQuantity.Text) || !IsPositiveInt(RepairScaffoldQuantity.Text))
                    {
                        if (booSuccess)
                        {
                            RepairScaffoldQuantity.Focus();
                            booSuccess = false;
                            strFailReason = "Invalid Quantity";
                        }
                    }
                }

                if (RepairScaffoldCode != "0.00.0")
                {
                    if (string.IsNullOrEmpty(RepairScaffoldCost.Text) || !IsPositiveDecimal(RepairScaffoldCost.Text))
                    {
                        if (booSuccess)
                        {
                            RepairScaffoldCost.Focus();
                            booSuccess = false;
                            strFailReason = "Invalid Cost";
                        }
                    }
                }
            }

            // The replacement checks mirror the repair checks, with two extra lifespan fields:
            // RepairLife for the remaining life and ReplaceLife for the full life.
            if (strActionType == "Repair and Replace" || strActionType == "Replace Only")
            {
                if (string.IsNullOrEmpty(NewMaterialList.Text))
                {
                    NewMaterialList.Focus();
                    booSuccess = false;
                    strFailReason = "Invalid Replacement Material";
                }

                if (string.IsNullOrEmpty(ReplaceCondition.Text))
                {
                    if (booSuccess)
                    {
                        ReplaceCondition.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Condition Code";
                    }
                }

                if (string.IsNullOrEmpty(ReplacePriority.Text))
                {
                    if (booSuccess)
                    {
                        ReplacePriority.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Priority Code";
                    }
                }

                if (string.IsNullOrEmpty(RepairLife.Text))
                {
                    if (booSuccess)
                    {
                        RepairLife.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Remaining Component Life";
                    }
                }

                if (string.IsNullOrEmpty(ReplaceYear.Text))
                {
                    if (booSuccess)
                    {
                        ReplaceYear.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Year of Replacement";
                    }
                }

                if (string.IsNullOrEmpty(ReplaceUOM.Text))
                {
                    if (booSuccess)
                    {
                        TabControlSetFocus("Replace");
                        booSuccess = false;
                        strFailReason = "Invalid UOM";
                    }
                }

                if (string.IsNullOrEmpty(ReplaceQuantity.Text) || !IsPositiveInt(ReplaceQuantity.Text))
                {
                    if (booSuccess)
                    {
                        ReplaceQuantity.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Quantity";
                    }
                }

                if (string.IsNullOrEmpty(ReplaceUnitCost.Text) || !IsPositiveDecimal(ReplaceUnitCost.Text))
                {
                    if (booSuccess)
                    {
                        TabControlSetFocus("Replace");
                        booSuccess = false;
                        strFailReason = "Invalid Unit Cost";
                    }
                }

                if (string.IsNullOrEmpty(ReplaceCost.Text) || !IsPositiveDecimal(ReplaceCost.Text))
                {
                    if (booSuccess)
                    {
                        ReplaceCost.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Total Cost";
                    }
                }

                // Full component life must be above zero, because it is the step that moves the
                // action year forward in the replacement loop; a zero step would keep that loop
                // from ever ending.
                if (string.IsNullOrEmpty(ReplaceLife.Text) || Convert.ToInt32(ReplaceLife.Text) <= 0)
                {
                    if (booSuccess)
                    {
                        ReplaceLife.Focus();
                        booSuccess = false;
                        strFailReason = "Invalid Full Component Life";
                    }
                }

                if (ReplaceScaffoldCode != "0.00.0")
                {
                    if (string.IsNullOrEmpty(ReplaceScaffoldQuantity.Text) || !IsPositiveInt(ReplaceScaffoldQuantity.Text))
                    {
                        if (booSuccess)
                        {
                            ReplaceScaffoldQuantity.Focus();
                            booSuccess = false;
                            strFailReason = "Invalid Quantity";
                        }
                    }
                }

                if (ReplaceScaffoldCode != "0.00.0")
                {
                    if (string.IsNullOrEmpty(ReplaceScaffoldCost.Text) || !IsPositiveDecimal(ReplaceScaffoldCost.Text))
                    {
                        if (booSuccess)
                        {
                            ReplaceScaffoldCost.Focus();
                            booSuccess = false;
                            strFailReason = "Invalid Cost";
                        }
                    }
                }
            }

            // The selected combo items are taken out before the success check. A missing selection
            // leaves the item null.
            if (strActionType == "Repair and Replace" || strActionType == "Replace Only")
            {
                newMaterialArray = NewMaterialList.SelectedIndex < 0 ? null : NewMaterialList.Items[NewMaterialList.SelectedIndex] as ComboObjects; 
            }
            if (strActionType == "Repair and Replace" || strActionType == "Repair Only")
            {
                ratesDataArray = RatesDataList.SelectedIndex < 0 ? null : RatesDataList.Items[RatesDataList.SelectedIndex] as ComboObjects;

            }
            // The wait cursor is set before the result is known, so it also shows briefly when
            // validation fails and only the message box follows.
            Cursor.Current = Cursors.WaitCursor;

            if (booSuccess)
            {
                // The radio buttons choose the scope: paApplySelected uses only the properties
                // ticked in the filter, paApplyAll uses every property in the filter, and the
                // fallback uses just the current PropertyCode.
                paApply paApply;

                if (radioButtonCurrentFilter.Checked)
                {
                    paApply = paApply.paApplySelected;
                }
                else if (radioButtonALLCurrentFilter.Checked)
                {
                    paApply = paApply.paApplyAll;
                }
                else
                {
                    //this is not in the User defined, but this is only to make sure I can tell the function that we only need to process one record
                    paApply = paApply.paApplyHighlightedOnly;
                }

                int intMaintenanceGroupCode = Convert.ToInt32(GroupArray.DataObject[0]);
                int intRatesItemCode = Convert.ToInt32(ItemArray.DataObject[0]);
                long lngRatesHeaderCode = Convert.ToInt64(MaterialArray.DataObject[0]);
                // Stays -1 only if neither action branch runs. When the action is "Repair
                // Only", the repair branch below sets the repair rate's header code (DataObject[1]).
                int intReplacementRatesHeaderCode = -1;

                if (strActionType == "Repair and Replace" || strActionType == "Replace Only")
                {
                    // For replacements, the new material's header code is DataObject[0] of its
                    // combo item.
                    intReplacementRatesHeaderCode = Convert.ToInt32(newMaterialArray.DataObject[0]);
                }

                // This runs only for "Repair Only", so for "Repair and Replace" the value
                // written to the header's RatesHeaderCodeReplacement column and to every
                // replacement row comes from the new material.
                if (strActionType == "Repair Only")
                {
                    intReplacementRatesHeaderCode = Convert.ToInt32(ratesDataArray.DataObject[1]);
                }

                RatesDao ratesdao = new RatesDao();
                int defaultConditionCode = ratesdao.GetDefaultConditionCode(server);
                int defaultPriorityCode = ratesdao.GetFirstPriorityCode(server);
                // Replacement rows are generated up to the last year of a 50-year window that
                // starts at the survey year, so a survey year Y gives a limit of Y + 49.
                int maxActionYear = intSurveyYear + 50 - 1;

                strSearchTableHeader = "Surveys - Maintenance - Header";
                strSearchTableData = "Surveys - Maintenance - Data";

                ArrayList colProperty = new ArrayList();
                // colProperty holds the property codes that receive new rows; every later loop
                // walks this list, so its order is the order of inserts and history entries.
                if (paApply == paApply.paApplyHighlightedOnly)
                {
                    colProperty.Add(PropertyCode);
                }
                else
                {
                    foreach (ListViewItem item in PropertyFilter.AddressItemArray)
                    {
                        if (item.Checked || paApply == paApply.paApplyAll)
                        {
                            colProperty.Add(Common.ConvertAdapter.ToInt32(item.Tag));
                        }
                    }
                }

                // The same group-and-item condition is extended once per table by
                // GetPropertyAssetsCriteria, which is given the property code, the scope and the
                // table name; the two results are the WHERE clauses of the deletes below.
                strCriteria = "MaintenanceGroupCode = " + intMaintenanceGroupCode + " AND RatesItemCode = " + intRatesItemCode;
                strCriteriaData = strCriteria;
                var maintenancedao = new MaintenanceBusObj();
                strCriteria = maintenancedao.GetPropertyAssetsCriteria(PropertyCode, paApply, strSearchTableHeader, strCriteria);
                strCriteriaData = maintenancedao.GetPropertyAssetsCriteria(PropertyCode, paApply, strSearchTableData, strCriteriaData);

                DataRow newDataRow = server.GetDataRow(@"SELECT ISNULL(0, MAX([MaintenanceHeaderCode])) FROM [" + strSearchTableHeader + "]");
                long lngMaintenanceHeaderCode = Convert.ToInt64(newDataRow[0].ToString());

                // Update 'Header' 
                strFields = "PropertyCode, MaintenanceGroupCode, RatesItemCode, RatesHeaderCode, ActionType, RatesHeaderCodeCurrent, RatesHeaderCodeReplacement, InstallationDate ";

                try
                {
                    // Every statement from here to the commit uses the same server object, so the
                    // deletes, inserts and history writes succeed or roll back together.
                    server.BeginTransaction();
                    // The component's existing header and data rows for the chosen properties are
                    // deleted before the new ones are written. These deletes run inside the
                    // transaction, so a failure during the inserts restores them.
                    server.Execute(@"DELETE FROM [" + strSearchTableHeader + "] WHERE " + strCriteria);
                    server.Execute(@"DELETE FROM [" + strSearchTableData + "] WHERE " + strCriteriaData);
                    for (int i = 0; i < colProperty.Count; i++)
                    {
                        int intPropertyCode = Convert.ToInt32(colProperty[i]);
                        // Values are positional and follow the column list set above: the current
                        // material code fills both RatesHeaderCode and RatesHeaderCodeCurrent. The
                        // action text goes through SafeSqlLiteral because it is quoted into the
                        // statement.
                        strValues = colProperty[i] + ", " + intMaintenanceGroupCode + ", " + intRatesItemCode + ", " + lngRatesHeaderCode + ", '" + SqlHelpers.SafeSqlLiteral(strActionType) + "', " +
                                    lngRatesHeaderCode + ", " + intReplacementRatesHeaderCode + ", " + SqlHelpers.ConvertDateSqlString(InstallationDate.NullableValue);

                        server.Execute(@"INSERT INTO [" + strSearchTableHeader + "] (" + strFields + ") VALUES(" + strValues + ")");
                    }

                    // The data-table column list is built once and reused for every repair and
                    // replacement insert below.
                    strFields = FormatMaintenanceDataFieldNames();
                    for (int j = 0; j < colProperty.Count; j++)
                    {
                        // i2 ends up as the rates data code named in the history description: the
                        // repair's data code when a repair is written, otherwise the new
                        // material's data code.
                        int i2 = 0;
                        int intPropertyCode = Convert.ToInt32(colProperty[j]);
                        // The header insert does not return its key, so the new header code is
                        // read back using group, property and current material, and is then
                        // stamped on each data row for that property.
                        int newHeaderCode = ConvertAdapter.ToInt32( server.GetDataRow(@"SELECT TOP 1 [MaintenanceHeaderCode] from [Surveys - Maintenance - Header] WHERE [MaintenanceGroupCode]="
                            + intMaintenanceGroupCode + " AND PropertyCode = " + intPropertyCode + " AND RatesHeaderCode = " + lngRatesHeaderCode)[0]);

                        // This Add used to have '0,0' for the Category codes, but we've now found it's because we need one line per Category so we'll store them now
                        if (strActionType == "Repair and Replace" || strActionType == "Repair Only")
                        {
                            // The condition and priority combos carry their codes in
                            // DataObject[1], not DataObject[0].
                            var comboObject1 = RepairCondition.Items[RepairCondition.SelectedIndex] as ComboObjects;
                            var comboObject2 = RepairPriority.Items[RepairPriority.SelectedIndex] as ComboObjects;

                            // In the repair rate item, DataObject[0] is the rates data code, [1]
                            // its header code, [2] to [5] the four category codes, and [8] and [9]
                            // the element and subelement codes.
                            i2 = Convert.ToInt32(ratesDataArray.DataObject[0]);

                            // maintData is a single object reused for every row of every property,
                            // so each insert must set every field it writes or a value from the
                            // previous row would carry over.
                            maintData.PropertyCode = intPropertyCode;
                            maintData.MaintenanceHeaderCode = newHeaderCode;
                            
                            maintData.Category1Code = Convert.ToInt32(ratesDataArray.DataObject[2]);
                            maintData.Category2Code = Convert.ToInt32(ratesDataArray.DataObject[3]);
                            maintData.Category3Code = Convert.ToInt32(ratesDataArray.DataObject[4]);
                            maintData.Category4Code = Convert.ToInt32(ratesDataArray.DataObject[5]);
                            maintData.MaintenanceGroupCode = intMaintenanceGroupCode;
                            maintData.RatesItemCode = intRatesItemCode;
                            maintData.RatesHeaderCode = Convert.ToInt32( ratesDataArray.DataObject[1]);
                            maintData.RatesDataCode = Convert.ToInt32(ratesDataArray.DataObject[0]);
                            maintData.ElementCode = Convert.ToInt32(ratesDataArray.DataObject[8]);
                            maintData.SubelementCode = Convert.ToInt32(ratesDataArray.DataObject[9]);
                            maintData.ActionType = "Repair";

                            maintData.ActionYear = Convert.ToInt16(RepairYear.Text);
                            maintData.ConditionCode = Convert.ToInt32( comboObject1.DataObject[1].ToString());
                            maintData.PriorityCode = Convert.ToInt32(comboObject2.DataObject[1].ToString());
                            maintData.Quantity = Convert.ToDouble(RepairQuantity.Text);
                            maintData.Cost = Convert.ToDouble(RepairCost.Text);
                            maintData.CostOverride = RepairCostOverride.Checked;
                            maintData.ScaffoldCode = RepairScaffoldCode;
                            maintData.ScaffoldQuantity = Convert.ToInt16(RepairScaffoldQuantity.Text);
                            maintData.ScaffoldCost = Convert.ToDouble(RepairScaffoldCost.Text);
                            maintData.Completed = false;
                            maintData.OriginalActionYear = Convert.ToInt16(RepairYear.Text);
                            maintData.OriginalCost = Convert.ToDouble(RepairCost.Text);
                            maintData.OriginalScaffoldCost = Convert.ToDouble(RepairScaffoldCost.Text);
                            maintData.OriginalCompleted = false;

                            // The values string is positional, so its order has to match
                            // FormatMaintenanceDataFieldNames.
                            strValues = FormatMaintenanceDataFieldValues(maintData);
                           server.Execute(@"INSERT INTO [" + strSearchTableData + "] (" + strFields + ") VALUES(" + strValues + ")");

                            history.Action = "Append";
                            history.ProcedureName = "Property Assets\r\nNew Planned Maintenance Record"; //MUST BE ON TWO LINES
                            history.OldData = "";
                            // The history text is built now, while maintData still holds the
                            // repair values, before the replacement branch overwrites them.
                            history.NewData = HistoryFormatMaintenanceFields(strActionType, "Repair", lngRatesHeaderCode, maintData);
                        }


                        if (strActionType == "Repair and Replace" || strActionType == "Replace Only")
                        {
                            var comboObject3 = ReplaceCondition.Items[ReplaceCondition.SelectedIndex] as ComboObjects;
                            var comboObject4 = ReplacePriority.Items[ReplacePriority.SelectedIndex] as ComboObjects;
                            

                            // Only when no repair row set i2 does the history description fall
                            // back to the new material's data code.
                            if (i2 == 0)
                            {
                                i2 = Convert.ToInt32(newMaterialArray.DataObject[1]);
                            }

                            int conditioncode ;
                            int prioritycode;
                            int actionyear;
                            int remaininglife;

                            // The first replacement row uses the condition and priority the user
                            // picked; the loop swaps them for the defaults after that first
                            // insert.
                            conditioncode = Convert.ToInt32(comboObject3.DataObject[1]);
                            prioritycode = Convert.ToInt32(comboObject4.DataObject[1]);
                            actionyear = Convert.ToInt16(ReplaceYear.Text);
                            remaininglife = Convert.ToInt16( ReplaceLife.Text);

                            //If this is the max, update max action year
                            if(actionyear > maxActionYear)maxActionYear = actionyear;

                            // One row is written for each replacement cycle. For example, starting
                            // at year 30 with a life of 20 and a limit of 69 gives rows for 30 and
                            // 50; the next value, 70, passes the limit and ends the loop.
                            while (actionyear <= maxActionYear)
                            {
                                maintData.PropertyCode = intPropertyCode;
                                maintData.MaintenanceHeaderCode = newHeaderCode;

                                // 17/11/2006 - Caught the following mistake whilst checking with the manual
                                // ElementCode was set to SubElementCode
                                // SubelementCode was set to ElementCode
                                // In the elementupdates sub, the codes are definitely correct using the manual documentation for hand-coding
                                maintData.Category1Code = Convert.ToInt32(newMaterialArray.DataObject[2]);
                                maintData.Category2Code = Convert.ToInt32(newMaterialArray.DataObject[3]);
                                maintData.Category3Code = Convert.ToInt32(newMaterialArray.DataObject[4]);
                                maintData.Category4Code = Convert.ToInt32(newMaterialArray.DataObject[5]);
                                maintData.MaintenanceGroupCode = intMaintenanceGroupCode;
                                maintData.RatesItemCode = intRatesItemCode;
                                // This is the header code picked before the transaction, so for
                                // "Repair and Replace" it is the new material's code.
                                maintData.RatesHeaderCode = intReplacementRatesHeaderCode;
                                maintData.RatesDataCode = Convert.ToInt32(newMaterialArray.DataObject[1]);
                                maintData.ElementCode = Convert.ToInt32(newMaterialArray.DataObject[9]);
                                maintData.SubelementCode = Convert.ToInt32(newMaterialArray.DataObject[10]);
                                maintData.ActionType = "Replace";

                                maintData.ActionYear = Convert.ToInt16(actionyear);
                                maintData.ConditionCode = conditioncode;
                                maintData.PriorityCode = prioritycode;
                                maintData.Quantity = Convert.ToInt32(ReplaceQuantity.Text);
                                maintData.Cost = Convert.ToDouble(ReplaceCost.Text);
                                maintData.CostOverride = ReplaceCostOverride.Checked;
                                maintData.ScaffoldCode = ReplaceScaffoldCode;
                                maintData.ScaffoldQuantity = Convert.ToInt16(ReplaceScaffoldQuantity.Text);
                                maintData.ScaffoldCost = Convert.ToDouble( ReplaceScaffoldCost.Text);
                                maintData.Completed = false;
                                maintData.OriginalActionYear = Convert.ToInt16(actionyear);
                                maintData.OriginalCost = Convert.ToDouble(ReplaceCost.Text);
                                maintData.OriginalScaffoldCost = Convert.ToDouble(ReplaceScaffoldCost.Text);
                                maintData.OriginalCompleted = false;

                                strValues = FormatMaintenanceDataFieldValues(maintData);
                               server.Execute(@"INSERT INTO [" + strSearchTableData + "] (" + strFields + ") VALUES(" + strValues + ")");

                                //Increment ActionYear and reset conditioncode and prioritycode back to their defaults
                                actionyear += remaininglife;
                                // Later cycles are scheduled with the default condition and the
                                // first priority read from RatesDao, not the user's choices.
                                conditioncode = defaultConditionCode; 
                                prioritycode = defaultPriorityCode;
                            }

                            history.Action = "Append";
                            history.ProcedureName = "Property Assets\r\nNew Planned Maintenance Record"; //MUST BE ON TWO LINES
                            history.OldData = "";
                            // After the loop, maintData holds the defaults and the last year, so
                            // the user's condition, priority and first replacement year are
                            // restored before the history text is built.
                            maintData.ConditionCode = Convert.ToInt32(comboObject3.DataObject[1].ToString());
                            maintData.PriorityCode = Convert.ToInt32(comboObject4.DataObject[1].ToString());
                            maintData.ActionYear = Convert.ToInt16(ReplaceYear.Text);
                            history.NewData = HistoryFormatMaintenanceFields(strActionType, "Replace", lngRatesHeaderCode, maintData);
                        }

                        // One history entry is written per property, after all of that property's
                        // data rows.
                        history.TableName = "Surveys - Maintenance - Data";
                        history.RecordDescription = HistoryFindMaintenanceDescription(strActionType, i2);

                        var historydao = new HistoryDao();
                        // HistoryFindAddress is given the record and the property code, and the
                        // record it returns is the one stored by CreateHistory using the same
                        // server object as the inserts.
                        history = historydao.HistoryFindAddress(history, intPropertyCode, server);
                        historydao.CreateHistory(history, server);

                    }

                    server.CommitTransaction();
                    // True is returned only after the commit; any exception in the deletes,
                    // inserts or history writes ends in the rollback below and a false result.
                    return true;
                }
                catch (Exception ex)
                {
                    server.RollbackTransaction();
                    Utilities.HandleException(ex);
                    return false;
                }


            }
            else
            {
                // The message shows the reason from the first failed check, and nothing has been
                // written to the database at this point.
                MessageBox.Show(strFailReason);
                return false;
            }

        }

        /// <summary>
        /// Returns true only for text that parses as an int greater than zero: "3" passes, while
        /// "0", "-3", "2.5" and "abc" fail.
        /// </summary>
        private static bool IsPositiveInt(string text)
        {
            int value;
            return int.TryParse(text, out value) && value > 0;
        }

        /// <summary>
        /// Same rule for decimals, using the current culture's parsing: "2.5" passes, while "0" and
        /// "-1.0" fail.
        /// </summary>
        private static bool IsPositiveDecimal(string text)
        {
            decimal value;
            return decimal.TryParse(text, out value) && value > 0;
        }

        //----------------------------------------------------------------
        // PURPOSE: To format the information which is to be placed in the history log
        //----------------------------------------------------------------
        private string HistoryFormatMaintenanceFields(string ActionType, string ActionType2, long lngCurrentRatesHeaderCode, MaintenanceData MD)
        {
            // Builds one block of key=value lines for the history log. Each name is looked up
            // separately from the codes held in MD: the rates type via the maintenance group's
            // rates group, then group, item, current material, rates data description, condition
            // and priority. Each lookup reads column 0 of the first row returned.
            string strRatesType = server.GetDataRow(@"SELECT [Lookup - Rates Types].Type " + "FROM [Lookup - Rates Groups] INNER JOIN " + "[Lookup - Maintenance Groups] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode INNER JOIN " + "[Lookup - Rates Types] ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode " + "WHERE ([Lookup - Maintenance Groups].MaintenanceGroupCode = " + MD.MaintenanceGroupCode + ")")[0].ToString();
            string strGroup = server.GetDataRow(@"SELECT TOP 1 [MaintenanceGroup] FROM [Lookup - Maintenance Groups] WHERE MaintenanceGroupCode=" + MD.MaintenanceGroupCode)[0].ToString();
            string strItem = server.GetDataRow(@"SELECT TOP 1 [Item] FROM [Lookup - Rates Items] WHERE RatesItemCode=" + MD.RatesItemCode)[0].ToString();
            string strCurrentMaterial = server.GetDataRow(@"SELECT TOP 1 [Material] FROM [Lookup - Rates Header] WHERE RatesHeaderCode=" + lngCurrentRatesHeaderCode)[0].ToString();
            string strThisRepair = server.GetDataRow(@"SELECT TOP 1 [Description] FROM [Lookup - Rates Data] WHERE RatesDataCode=" + MD.RatesDataCode)[0].ToString();
            string strCondition = server.GetDataRow(@"SELECT TOP 1 [Condition] FROM [Lookup - Condition Codes] WHERE ConditionCode=" + MD.ConditionCode)[0].ToString();
            string strPriority = server.GetDataRow(@"SELECT TOP 1 [Priority] FROM [Lookup - Priority Codes] WHERE PriorityCode=" + MD.PriorityCode)[0].ToString();
            string strReplacement = "";
            string strScaffoldLocation;
            string strScaffoldType;
            string strScaffoldHeight;

            // The replacement material name is looked up only for the replace half; for repairs
            // strReplacement stays empty and is never written.
            if (ActionType2 == "Replace")
            {
                strReplacement = server.GetDataRow(@"SELECT TOP 1 [Material] FROM [Lookup - Rates Header] WHERE RatesHeaderCode=" + MD.RatesHeaderCode)[0].ToString();
            }

            if (MD.ScaffoldCode == "0.00.0")
            {
                strScaffoldLocation = "Not Required";
                strScaffoldType = "";
                strScaffoldHeight = "";
            }
            else
            {
                string[] scaffolddetails = new string[4];
                // The array passed here is replaced, because GetScaffoldDetails assigns a new
                // array to its out parameter. If the scaffold code has no lookup row, the text
                // falls back to "Not Required", just as for the no-scaffold code.
                if (GetScaffoldDetails("Lookup - Scaffold", new[] { "Location", "Type", "Height" }, out scaffolddetails, "ScaffoldCode = '" + SqlHelpers.SafeSqlLiteral(MD.ScaffoldCode) + "'"))
                {
                    strScaffoldLocation = scaffolddetails[0] + "\n";
                    strScaffoldType = scaffolddetails[1] + "\n";
                    strScaffoldHeight = scaffolddetails[2] + "\n";
                }
                else
                {
                    strScaffoldLocation = "Not Required";
                    strScaffoldType = "";
                    strScaffoldHeight = "";
                }
            }

            string strHistory = "";


            // The common Type, Location, Component, CurrentMaterial and Action lines are left out
            // only for the replace half of "Repair and Replace"; every other call starts with
            // them.
            if (!(ActionType == "Repair and Replace" && ActionType2 == "Replace"))
            {
                strHistory = "Type=" + strRatesType + "\n" + "Location=" + strGroup + "\n" + "Component=" + strItem + "\n" + "CurrentMaterial=" + strCurrentMaterial + "\n" + "Action=" + ActionType + "\n";
            }
            if (ActionType2 == "Repair")
            {
                strHistory = strHistory + "RepairDescription=" + strThisRepair + "\n";
            }
            else if (ActionType2 == "Replace")
            {
                strHistory = strHistory + "ReplaceMaterial=" + strReplacement + "\n";
            }
            // Each key is prefixed with ActionType2, so a repair call gives lines such as
            // "RepairCondition=..." and "RepairYear=...", and a replace call gives
            // "ReplaceCondition=..." and so on.
            strHistory = strHistory + ActionType2 + "Condition=" + strCondition + "\n" + ActionType2 + "Priority=" + strPriority + "\n" + ActionType2 + "Year=" + MD.ActionYear + "\n" + ActionType2 + "Qty=" + MD.Quantity + "\n" + ActionType2 + "Cost=" + MD.Cost + "\n" + ActionType2 + "CostOverride=" + MD.CostOverride + "\n" + ActionType2 + "ScaffoldLocation=" + strScaffoldLocation + "\n";
            // The scaffold type, height, quantity and cost lines are added only when a scaffold
            // location was found.
            if (strScaffoldLocation != "Not Required")
            {
                strHistory = strHistory + ActionType2 + "ScaffoldType=" + strScaffoldType + "\n" + ActionType2 + "ScaffoldHeight=" + strScaffoldHeight + "\n" + ActionType2 + "ScaffoldQty=" + MD.ScaffoldQuantity + "\n" + ActionType2 + "ScaffoldCost=" + MD.ScaffoldCost + "\n";
            }
            return strHistory;
        }

        //----------------------------------------------------------------
        // PURPOSE: To select the scaffold details relevant to the location of the required item
        //----------------------------------------------------------------
        private bool GetScaffoldDetails(string tablename, string[] column, out string[] values, string criteria)
        {
            // Reads the named columns of the first matching row into values, in the same order as
            // column. For example, Location, Type and Height become "[Location],[Type],[Height]".
            string strColumn = "";
            int i;
            for (i = 0; i < column.Length; i++)
            {
                strColumn = strColumn + "[" + column[i] + "]" + (i == column.Length - 1 ? "" : ",");
            }

            // values is sized to the column count before the query, so the out parameter is
            // assigned even when the method returns false.
            values = new string[column.Length];

            // This query goes through a new connection from CreateSqlServer rather than the form's
            // server field, so it runs outside the caller's transaction.
            var server = Utilities.CreateSqlServer();
            DataTable dt = server.GetDataTable("SELECT TOP 1 " + strColumn + " FROM [" + tablename + "] WHERE " + criteria);

            // False means no matching row, or a result whose column count differs from the number
            // of names asked for; values then keeps its empty entries.
            if (dt.Rows.Count == 0 || dt.Columns.Count != values.Length)
            {
                return false;
            }

            for (i = 0; i < dt.Columns.Count; i++)
            {
                values[i] = dt.Rows[0][i].ToString();
            }

            //Success
            return true;
        }

        //----------------------------------------------------------------
        // PURPOSE: To format the names of the fields in the 'Maintenance' database (after which they will be entered into.
        //----------------------------------------------------------------
        private string FormatMaintenanceDataFieldNames()
        {
            // The INSERT pairs these names with the values by position, so this order and the
            // order produced by FormatMaintenanceDataFieldValues must stay in step.
            return "PropertyCode, MaintenanceHeaderCode, Category1Code, Category2Code, Category3Code, Category4Code, MaintenanceGroupCode, RatesItemCode, RatesHeaderCode, RatesDataCode, ElementCode, SubElementCode, ActionType, ActionYear, ConditionCode, PriorityCode, RemainingLife, Quantity, Cost, CostOverride, ScaffoldCode, ScaffoldQuantity, ScaffoldCost, Completed, OriginalActionYear, OriginalCost, OriginalScaffoldCost, OriginalCompleted";
        }

        
        //----------------------------------------------------------------
        // PURPOSE: To pull the relevant information from the database for the history information to be entered
        //----------------------------------------------------------------
        private string HistoryFindMaintenanceDescription(string strActionType, int RatesDataCode)
        {
            // Builds the one-line record description for the history entry by joining the lookup
            // tables from the rates data code up to the rates type. The result reads "type, group,
            // item, material, action", with the repair description added only when strActionType
            // is exactly "Repair".
            string strGetMaintenanceDescription = "SELECT [Lookup - Rates Types].Type, [Lookup - Maintenance Groups].MaintenanceGroup, " + "[Lookup - Rates Items].Item, [Lookup - Rates Header].Material, [Lookup - Rates Data].Description " + "FROM [Lookup - Rates Items] INNER JOIN [Lookup - Rates Header] ON [Lookup - Rates Items].RatesItemCode = [Lookup - Rates Header].RatesItemCode INNER JOIN " + "[Lookup - Maintenance Groups] ON [Lookup - Rates Items].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode INNER JOIN " + "[Lookup - Rates Groups] ON [Lookup - Maintenance Groups].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode INNER JOIN " + "[Lookup - Rates Types] ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode INNER JOIN " + "[Lookup - Rates Data] ON [Lookup - Rates Header].RatesHeaderCode = [Lookup - Rates Data].RatesHeaderCode " + "WHERE ([Lookup - Rates Data].RatesDataCode = " + RatesDataCode + ")";

            string strReturn = "";

            try
            {
                // Get maintenance data
                DataTable dt = server.GetDataTable(strGetMaintenanceDescription);

                if (dt.Rows.Count == 0)
                {
                    // A missing rates data row is turned into an exception so the catch below
                    // reports it together with the query text.
                    throw new Exception("No data could be found for RatesDataCode \"" + RatesDataCode + "\"");
                }

                DataRow row = dt.Rows[0];

                // Format string
                strReturn = ConvertAdapter.ToString(row["Type"]) + ", " + ConvertAdapter.ToString(row["MaintenanceGroup"]) + ", " + ConvertAdapter.ToString(row["Item"]) + ", " + ConvertAdapter.ToString(row["Material"]) + ", " + strActionType;
                if (strActionType == "Repair")
                {
                    strReturn += ", " + ConvertAdapter.ToString(row["Description"]);
                }
                
            }
            catch (Exception ex)
            {
                // Errors are reported but not thrown again, so the caller gets whatever was built
                // before the failure: an empty string if the query or first read failed.
                Utilities.HandleException("HistoryFindMaintenanceDescription " + strGetMaintenanceDescription, ex);
            }
            // Return string

            return strReturn;
        }

        /// <summary>
        /// Prepares the form for creating a new entry for the given property; Create mode is what
        /// the create path keys off.
        /// </summary>
        public void LoadFormData(int propertycodeIn)
        {
            PropertyCode = propertycodeIn;
            editmode = Utilities.EditMode.Create;
            // A new entry needs its component, and Ok_Click reads the new material and the year of replacement first.
            validator.Add(Type, Validator.InputType.FreeText, "Type");
            validator.Add(Group, Validator.InputType.FreeText, "Location");
            validator.Add(Item, Validator.InputType.FreeText, "Component");
            validator.Add(MaterialList, Validator.InputType.FreeText, "Material");
            validator.Add(ActionType, Validator.InputType.FreeText, "Action");
            validator.Add(NewMaterialList, Validator.InputType.FreeText, "New Material");
            validator.Add(ReplaceYear, Validator.InputType.PositiveInteger, "Year of Replacement");
        }

        /// <summary>
        /// Prepares the form for editing an existing entry: it stores the selected record and its
        /// action type and switches to Update mode, and unlike the create overload it adds no
        /// validator entries.
        /// </summary>
        public void LoadFormData(int propertycodeIn, MaintenanceData CurrentSelection, string strActionType)
        {
            PropertyCode = propertycodeIn;
            this.CurrentSelection = CurrentSelection;
            editmode = Utilities.EditMode.Update;
            edit_strActionType = strActionType;

        }

        #endregion


    }
}

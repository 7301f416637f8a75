/*
 * Edits the planned maintenance records of one or more properties from the form's Repair and
 * Replace tabs, all inside one server transaction. Radio buttons choose which properties are in
 * scope and whether records match on rates header code or rates item code. The Repair or Replace
 * fields are then validated, and only the first error is reported. For each property, the first
 * matching Repair row and the Replace rows are rewritten through MaintenanceDao, and each rewrite
 * is logged through HistoryDao. Replace rows are then respaced by component life up to a
 * fifty-year horizon, linked cyclical schedules and Decent Homes data are refreshed, and any
 * exception rolls the whole batch back.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using System.Data.SqlClient;
using Lifespan.Core;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;
using Lifespan.Data_Access_Objects;



namespace Lifespan
{
	public partial class FormPlannedMaintenance_Modify : System.Windows.Forms.Form
	{

		/// <summary>
		/// Returns false only when validation fails, before any database work starts. It returns
		/// true in every other case, including when the save throws and the transaction is rolled
		/// back in the outer catch.
		/// </summary>
		private bool EditExistingPlannedMaintenance()
		{
			Utilities.paApply paApplyType;
			int FilterDataCode;
			int FilterHeaderCode;
			long FilterMaintenanceGroupCode;
			int FilterRatesItemCode;
			string FilterRateType;
			string strEdit_ActionType;

			// cy stays true only until the first failing check, and every later check tests it
			// first. So only the first failing field gets focus and a message, and cb ends up
			// holding that single message.
			bool cy = true; // commitment to transaction
			string cb = ""; // collects up control messages

			// mpData is overwritten near the end and serves as the template for newly created
			// Replace rows. history is one object reused for every property, with its fields
			// overwritten before each CreateHistory call.
			MaintenanceData mpData = new MaintenanceData();
			History history = new History();
			HistoryDao historyDao = new HistoryDao();

			string strwhere;

			// Maps the scope radio buttons to paApply: the current filter's checked items, every
			// item in the current filter, or, when neither button is set, only the highlighted
			// property in PropertyCode.
			if (radioButtonCurrentFilter.Checked)
			{
				paApplyType = Utilities.paApply.paApplySelected;
			}
			else if (radioButtonALLCurrentFilter.Checked)
			{
				paApplyType = Utilities.paApply.paApplyAll;
			}
			else
			{
				paApplyType = Utilities.paApply.paApplyHighlightedOnly;
			}

			// FilterDataCode 1 matches records by rates header code and 2 by rates item code. The
			// same choice drives both the maintenance query and the rates query further down.
			if (radioSelectedOnly.Checked)
			{
				FilterDataCode = 1;
			}
			else
			{
				FilterDataCode = 2;
			}

			// Filter values come from CurrentSelection, not from the edited combos. FilterRateType
			// decides the validation and the Repair branch, while strEdit_ActionType decides
			// whether Replace rows are rewritten.
			FilterMaintenanceGroupCode = CurrentSelection.MaintenanceGroupCode;
			FilterRatesItemCode = System.Convert.ToInt32(CurrentSelection.RatesItemCode);
			FilterHeaderCode = System.Convert.ToInt32(CurrentSelection.RatesHeaderCode);
			FilterRateType = CurrentSelection.ActionType;
			strEdit_ActionType = edit_strActionType;

			// if repair then Begin validate
			if (FilterRateType == "Repair")
			{
				// The Repair checks run in a fixed order. Reordering them changes which field gets
				// focus and which message is shown when several fields are empty at once.
				if (string.IsNullOrEmpty(RatesDataList.Text)) 
				{
					if (cy == true)
					{
						RatesDataList.Focus();
						cy = false;
						cb = "Invalid Repair Description";
					};
				};

				if (string.IsNullOrEmpty(RepairCondition.Text)) 
				{
					if (cy == true)
					{
						RepairCondition.Focus();
						cy = false;
						cb = "Invalid Condition Code";
					};
				};

				if (string.IsNullOrEmpty(RepairPriority.Text))
				{
					if (cy == true)
					{
						RepairPriority.Focus();
						cy = false;
						cb = "Invalid Priority Code";
					};
				};

				if (string.IsNullOrEmpty(RepairYear.Text)) 
				{
					if (cy == true)
					{
						RepairYear.Focus();
						cy = false;
						cb = "Invalid Year of Repair";
					};
				};

				if (string.IsNullOrEmpty(RepairUOM.Text)) 
				{
					if (cy == true)
					{
						// UOM has no direct Focus call; TabControlSetFocus is given the tab name
						// instead.
						TabControlSetFocus("Repair");
						cy = false;
						cb = "Invalid UOM";
					};
				};


				// Text that is not a whole number fails the parse and is reported as a validation
				// message.
				if (string.IsNullOrEmpty(RepairQuantity.Text) || !IsPositiveInt(RepairQuantity.Text)) 
				{
					if (cy == true)
					{
						RepairQuantity.Focus();
						cy = false;
						cb = "Invalid Quantity";
					};
				};

				if (string.IsNullOrEmpty(RepairUnitCost.Text) || !IsPositiveDecimal(RepairUnitCost.Text)) 
				{
					if (cy == true)
					{
						TabControlSetFocus("Repair");
						cy = false;
						cb = "Invalid Unit Cost";
					};
				};

				if (string.IsNullOrEmpty(RepairCost.Text) || !IsPositiveDecimal(RepairCost.Text)) 
				{
					if (cy == true)
					{
						RepairCost.Focus();
						cy = false;
						cb = "Invalid Total Cost";
					};
				};

				// Scaffold quantity and cost are validated only when RepairScaffoldCode differs
				// from "0.00.0". With that code, both fields are accepted as they are.
				if (RepairScaffoldCode != "0.00.0")
				{
					if (string.IsNullOrEmpty(RepairScaffoldQuantity.Text) || !IsPositiveInt(RepairScaffoldQuantity.Text))
					{
						if (cy == true)
						{
							RepairScaffoldQuantity.Focus();
							cy = false;
							cb = "Invalid Quantity";
						};
					};
				}

				if (RepairScaffoldCode != "0.00.0")
				{
					if (string.IsNullOrEmpty(RepairScaffoldCost.Text) || !IsPositiveDecimal(RepairScaffoldCost.Text)) 
					{
						if (cy == true)
						{
							RepairScaffoldCost.Focus();
							cy = false;
							cb = "Invalid Cost";
						};
					};
				}

				// Repair errors are shown in a plain message box. Returning here skips the
				// transaction entirely, so nothing has been written yet.
				if (!string.IsNullOrEmpty(cb))
				{
					MessageBox.Show(cb);
					return false;
				};
				//End validate

			};

			// if replace then Begin validate
			if (FilterRateType == "Replace") 
			{
				// This first Replace check has no cy guard. Because it runs first, cy is still
				// true, so the outcome is the same as a guarded check.
				if (NewMaterialList.Text == "") 
				{
					NewMaterialList.Focus();
					cy = false;
					cb = "Invalid Replacement Material";
				};

				if (string.IsNullOrEmpty(ReplaceCondition.Text)) 
				{
					if (cy == true)
					{
						ReplaceCondition.Focus();
						cy = false;
						cb = "Invalid Condition Code";
					};
				};

				if (string.IsNullOrEmpty(ReplacePriority.Text)) 
				{
					if (cy == true)
					{
						ReplacePriority.Focus();
						cy = false;
						cb = "Invalid Priority Code";
					};
				};

				// RepairLife holds the remaining component life on the Replace path. It is only
				// checked for being empty here, but the Decent Homes step later parses it as an
				// integer.
				if (string.IsNullOrEmpty(RepairLife.Text)) 
				{
					if (cy == true)
					{
						RepairLife.Focus();
						cy = false;
						cb = "Invalid Remaining Component Life";
					};
				};

				if (string.IsNullOrEmpty(ReplaceYear.Text)) 
				{
					if (cy == true)
					{
						ReplaceYear.Focus();
						cy = false;
						cb = "Invalid Year of Replacement";
					};

				};

				if (string.IsNullOrEmpty(ReplaceUOM.Text)) 
				{
					if (cy == true)
					{
						TabControlSetFocus("Replace");
						cy = false;
						cb = "Invalid UOM";
					};
				};

				if (string.IsNullOrEmpty(ReplaceQuantity.Text) || !IsPositiveInt(ReplaceQuantity.Text)) 
				{
					if (cy == true)
					{
						ReplaceQuantity.Focus();
						cy = false;
						cb = "Invalid Quantity";
					};
				};

				if (string.IsNullOrEmpty(ReplaceUnitCost.Text) || !IsPositiveDecimal(ReplaceUnitCost.Text)) 
				{
					if (cy == true)
					{
						TabControlSetFocus("Replace");
						cy = false;
						cb = "Invalid Unit Cost";
					};
				};

				if (string.IsNullOrEmpty(ReplaceCost.Text) || !IsPositiveDecimal(ReplaceCost.Text)) 
				{
					if (cy == true)
					{
						ReplaceCost.Focus();
						cy = false;
						cb = "Invalid Total Cost";
					};
				};

				// ReplaceLife must be a positive whole number because it is the step added between
				// successive replacement years.
				if (string.IsNullOrEmpty(ReplaceLife.Text) || !IsPositiveInt(ReplaceLife.Text)) 
				{
					if (cy == true)
					{
						ReplaceLife.Focus();
						cy = false;
						cb = "Invalid Full Component Life";
					};
				};

				if (ReplaceScaffoldCode != "0.00.0")
				{
					if (string.IsNullOrEmpty(ReplaceScaffoldQuantity.Text) || !IsPositiveInt(ReplaceScaffoldQuantity.Text))
					{
						if (cy == true)
						{
							ReplaceScaffoldQuantity.Focus();
							cy = false;
							cb = "Invalid Quantity";
						};
					};
				}

				if (ReplaceScaffoldCode != "0.00.0")
				{
					if (string.IsNullOrEmpty(ReplaceScaffoldCost.Text) || !IsPositiveDecimal(ReplaceScaffoldCost.Text)) 
					{
						if (cy == true)
						{
							ReplaceScaffoldCost.Focus();
							cy = false;
							cb = "Invalid Cost";
						};
					};
				}

				// Replace errors get a titled error box with a heading line. Like the Repair path,
				// this returns before any database work.
				if (!string.IsNullOrEmpty(cb)) 
				{
					MessageBox.Show("Some data validation errors occured\n\n" + cb, "Invalid input", MessageBoxButtons.OK, MessageBoxIcon.Error);
					return false;
				};
				//End validate

			};

			/*********************************************************
			commit the transaction
			*********************************************************/
			try
			{
				Cursor.Current = Cursors.WaitCursor;

                Data_Access_Objects.CyclicalHeaderDao cyclicalHeaderDao = new Data_Access_Objects.CyclicalHeaderDao();
                Business_Objects.CyclicalBusObj buss = new Business_Objects.CyclicalBusObj();
                Data_Access_Objects.RatesDao ratesDao = new Lifespan.Data_Access_Objects.RatesDao();

                // The default condition and priority codes are fetched once per save. They are
                // applied to every Replace row after the first, while the first row keeps the
                // user's chosen codes.
                int defaultDHConditionCode = ratesDao.GetDefaultConditionCode(server);
                int defaultDHPriorityCode = ratesDao.GetFirstPriorityCode(server);

				// Sets the last year a replacement may be scheduled. If the current year is Y, the
				// limit is Y + 49, so rows landing in Y + 50 or later are deleted or never
				// created.
				int DecentHomesMaxYear = DateTime.Now.Year + 50 - 1;
				string mpHeaderTable = "Surveys - Maintenance - Header";
				string mpDetailTable = "Surveys - Maintenance - Data";

				ArrayList PropertyArray = new ArrayList();

				// Highlighted-only scope uses just PropertyCode. Otherwise each address item is
				// added when it is checked, or unconditionally for the apply-all scope, using its
				// Tag converted to an int.
				if (paApplyType == Utilities.paApply.paApplyHighlightedOnly)
				{
					PropertyArray.Add(PropertyCode);
				}
				else
				{

					foreach (ListViewItem item in Utilities.PropertyFilter.AddressItemArray)
					{
						if (item.Checked || paApplyType == Utilities.paApply.paApplyAll)
						{
							PropertyArray.Add(ConvertAdapter.ToInt32(item.Tag));
						}
					}
				}

				Business_Objects.MaintenanceBusObj oMaintenance;

				string AssetCriteria;

				// Only rows that are not completed in the current maintenance group are selected.
				// The final condition depends on FilterDataCode.
				strwhere = "MaintenanceGroupCode = " + FilterMaintenanceGroupCode + " AND Completed = 0 AND ";
				if (FilterDataCode == 1) 
				{
					strwhere = strwhere + "RatesHeaderCode = " + FilterHeaderCode;
				}
				else if (FilterDataCode == 2) 
				{
					strwhere = strwhere + "RatesItemCode = " + FilterRatesItemCode;
				};

				oMaintenance = new Business_Objects.MaintenanceBusObj();

				AssetCriteria = strwhere;
				// GetPropertyAssetsCriteria receives the scope and the base criteria, and its
				// return value becomes the WHERE clause for the detail query.
				AssetCriteria = oMaintenance.GetPropertyAssetsCriteria(PropertyCode, paApplyType, mpDetailTable, AssetCriteria);

				string MaintenanceDataSql;
				// Ordering by PropertyCode, ActionType and ActionYear makes row 0 of each
				// property's Replace set its earliest replacement. The respacing loop below
				// depends on this order.
				MaintenanceDataSql = "SELECT * FROM " + "[" + mpDetailTable + "]" + " WHERE " + AssetCriteria + " ORDER BY " + "PropertyCode, ActionType, ActionYear";
				MaintenanceDao maintenanceDao = new Data_Access_Objects.MaintenanceDao();
				string ss;

				// The transaction opens before the reads. Every later call that takes server runs
				// inside it until the commit or the rollback in the outer catch.
				server.BeginTransaction();

				DataTable MaintenanceTable = new DataTable();

				try
				{
					// If this load throws, the exception is passed to HandleException and the
					// method carries on with the empty table created above.
					MaintenanceTable = server.GetDataTable(MaintenanceDataSql);
				}
				catch (Exception e)
				{
					Utilities.HandleException("Planned Maintenance load material list", e);
				}


				// Loads the rates data rows under the same header or item filter. These rows are
				// only used to decide whether cyclical maintenance is involved.
				ss = "select [Lookup - Rates Data].* " + "\r\n" +
					   "from [Lookup - Rates Data]" + "\r\n" + 
					   "inner join [Lookup - Rates Header] on [Lookup - Rates Header].[RatesHeaderCode] = [Lookup - Rates Data].[RatesHeaderCode]";

				if (FilterDataCode == 1)
				{
					ss = ss + " where [Lookup - Rates Header].RatesHeaderCode = " + FilterHeaderCode;
				}
				else if (FilterDataCode == 2)
				{
					ss = ss + " where [Lookup - Rates Header].RatesItemCode = " + FilterRatesItemCode;
				}

				DataTable ratesData = new DataTable();
				ratesData = server.GetDataTable(ss);

				bool hasCyclicals = false;

				// Stops at the first rates row that requires cyclical maintenance. One such row is
				// enough to set hasCyclicals.
				for (int i2 = 0; i2 < ratesData.Rows.Count; i2++)
                {
					if (ratesDao.DataRowToRatesData(ratesData.Rows[i2]).RequiresCyclicalMaintenance)
					{
						hasCyclicals = true;
						break;
					}
				}


				bool updateCyclicals = false;

				// The user is asked at most once for the whole batch, and only when an
				// installation date is entered. The answer then applies to every property in the
				// loop.
				if (hasCyclicals && InstallationDate.NullableValue.HasValue)
				{
					updateCyclicals = MessageBox.Show("Update any linked Cyclical Maintenance according to this installation date?", "Cyclical Maintenance", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes;
				}

				for (int i1 = 0; i1 < PropertyArray.Count; i1++)
				{
					int currentPropertyCode = System.Convert.ToInt32(PropertyArray[i1]);
					// RatesDataCode starts at 0 for each property. The Repair branch sets it, and
					// the Replace branch fills it from its combo only if it is still 0. It feeds
					// the history record description.
					int RatesDataCode = 0;

					if (FilterRateType == "Repair")
					{
						strwhere = "[PropertyCode] = '" + currentPropertyCode + "' AND [ActionType] = 'Repair'";
						// Only the first Repair row found for the property is edited. If there is
						// none, the property gets no Repair update or Repair history entry.
						DataRow[] mpResultsE = MaintenanceTable.Select(strwhere);
						if (mpResultsE.Length > 0)
						{
    						MaintenanceData repairMaintenanceData = maintenanceDao.SelectMaintenanceData(ConvertAdapter.ToInt32(mpResultsE[0]["MaintenanceDataCode"]), server);

							// Modify Existing
							ComboObjects combo0 = ((ComboObjects)RatesDataList.Items[RatesDataList.SelectedIndex]);
							// The three Repair combos are read by SelectedIndex, so each one needs
							// an item selected. Validation only checks that the combo's text is
							// not empty.
							ComboObjects combo1 = ((ComboObjects)RepairCondition.Items[RepairCondition.SelectedIndex]);
							ComboObjects combo2 = ((ComboObjects)RepairPriority.Items[RepairPriority.SelectedIndex]);

							RatesDataCode = System.Convert.ToInt32(combo0.DataObject[0].ToString());

						    // oldRepair is loaded separately, so the history diff compares the
						    // stored values with the edited ones.
						    MaintenanceData oldRepair = maintenanceDao.SelectMaintenanceData(ConvertAdapter.ToInt32(mpResultsE[0]["MaintenanceDataCode"]), server);

                            // On the Repair list, DataObject[0] is the rates data code, [1] the
                            // header code, [2] to [5] the category codes and [8] and [9] the
                            // element and subelement. The Original fields are set to the same
                            // values as the edited ones.
                            repairMaintenanceData.ActionYear = System.Convert.ToInt16(RepairYear.Text);
                            repairMaintenanceData.Category1Code = System.Convert.ToInt32(combo0.DataObject[2]);
                            repairMaintenanceData.Category2Code = System.Convert.ToInt32(combo0.DataObject[3]);
                            repairMaintenanceData.Category3Code = System.Convert.ToInt32(combo0.DataObject[4]);
					        repairMaintenanceData.Category4Code = System.Convert.ToInt32(combo0.DataObject[5]);
							repairMaintenanceData.RatesItemCode = FilterRatesItemCode;
							repairMaintenanceData.RatesHeaderCode = System.Convert.ToInt32(combo0.DataObject[1]);
							repairMaintenanceData.RatesDataCode = System.Convert.ToInt32(combo0.DataObject[0]);
							repairMaintenanceData.ElementCode = System.Convert.ToInt32(combo0.DataObject[8]);
							repairMaintenanceData.SubelementCode = System.Convert.ToInt32(combo0.DataObject[9]);
							repairMaintenanceData.ConditionCode = System.Convert.ToInt32(combo1.DataObject[1]);
							repairMaintenanceData.PriorityCode = System.Convert.ToInt32(combo2.DataObject[1]);
							repairMaintenanceData.Quantity = System.Convert.ToDouble(RepairQuantity.Text);
							repairMaintenanceData.Cost = System.Convert.ToDouble(RepairCost.Text);
							repairMaintenanceData.CostOverride = RepairCostOverride.Checked;
                            repairMaintenanceData.ScaffoldCode = RepairScaffoldCode;
                            repairMaintenanceData.ScaffoldQuantity = System.Convert.ToInt16(RepairScaffoldQuantity.Text);
                            repairMaintenanceData.ScaffoldCost = System.Convert.ToDouble(RepairScaffoldCost.Text);
                            repairMaintenanceData.OriginalActionYear = System.Convert.ToInt16(RepairYear.Text);
                            repairMaintenanceData.OriginalCost = System.Convert.ToDouble(RepairCost.Text);
                            repairMaintenanceData.OriginalScaffoldCost = System.Convert.ToDouble(RepairScaffoldCost.Text);

                            maintenanceDao.UpdateMaintenanceData(repairMaintenanceData, server);

                            history.Action = "Update";
                            history.ProcedureName = "Property Assets\r\nEdit Planned Maintenance Attribute";
                            history.GetChangesMaintenance(oldRepair, repairMaintenanceData);
                            history.TableName = "Surveys - Maintenance - Data";
                            // HistoryFindAddress returns the history object, and the result
                            // replaces the local one before the description is set and the record
                            // is created.
                            history = historyDao.HistoryFindAddress(history, currentPropertyCode, server);
                            history.RecordDescription = HistoryFindMaintenanceDescription(FilterRateType, RatesDataCode);
                            historyDao.CreateHistory(history, server);
                        }
					} //end if repair

					// This branch follows strEdit_ActionType, not FilterRateType. As a result,
					// Replace rows can be rewritten even when the selection being edited is a
					// Repair.
					if (strEdit_ActionType == "Repair and Replace" || strEdit_ActionType == "Replace Only")
					{
						strwhere = "[PropertyCode] = '" + currentPropertyCode + "' AND [ActionType] = 'Replace'";
						DataRow[] mpResults = MaintenanceTable.Select(strwhere);

						if (mpResults.Length > 0)
						{
							ComboObjects combo0 = ((ComboObjects)NewMaterialList.Items[NewMaterialList.SelectedIndex]);
							ComboObjects combo1 = ((ComboObjects)ReplaceCondition.Items[ReplaceCondition.SelectedIndex]);
							ComboObjects combo2 = ((ComboObjects)ReplacePriority.Items[ReplacePriority.SelectedIndex]);

                            MaintenanceData replaceMaintenanceData = maintenanceDao.SelectMaintenanceData(ConvertAdapter.ToInt32(mpResults[0]["MaintenanceDataCode"]), server);

							// Both values are parsed as Int16. aveYear is the current replacement
							// year and advances by replaceLife for each later row.
							short replaceLife = System.Convert.ToInt16(ReplaceLife.Text);
							short aveYear = System.Convert.ToInt16(ReplaceYear.Text);

							// The first Replace row's header gets the new replacement rates header
							// and the installation date. A missing date is passed to SqlHelpers as
							// a null value.
							ss = "RatesHeaderCodeReplacement = " + combo0.DataObject[0] + ", " +
								"[InstallationDate] = " + SqlHelpers.ConvertDateSqlString(InstallationDate.NullableValue);

							strwhere = "MaintenanceHeaderCode = " + mpResults[0]["MaintenanceHeaderCode"];
							server.Execute("UPDATE [" + mpHeaderTable + "] SET " + ss + " WHERE " + strwhere);

							// When the Repair branch did not run or found no row, the description
							// code falls back to the Replace list's rates data code.
							if (RatesDataCode == 0)
							{
								RatesDataCode = System.Convert.ToInt32(combo0.DataObject[1]);
							}

							
							MaintenanceData oldReplacementMaintenanceData = maintenanceDao.SelectMaintenanceData(ConvertAdapter.ToInt32(mpResults[0]["MaintenanceDataCode"]), server);
							
							// The Replace list uses a different DataObject layout from the Repair
							// list: [0] is the header code, [1] the rates data code and [9] and
							// [10] the element and subelement. Categories stay at [2] to [5].
							replaceMaintenanceData.ActionYear = aveYear;
                            replaceMaintenanceData.Category1Code = System.Convert.ToInt32(combo0.DataObject[2]);
                            replaceMaintenanceData.Category2Code = System.Convert.ToInt32(combo0.DataObject[3]);
                            replaceMaintenanceData.Category3Code = System.Convert.ToInt32(combo0.DataObject[4]);
                            replaceMaintenanceData.Category4Code = System.Convert.ToInt32(combo0.DataObject[5]);
							replaceMaintenanceData.RatesItemCode = FilterRatesItemCode;
							replaceMaintenanceData.RatesHeaderCode = System.Convert.ToInt32(combo0.DataObject[0]);
							replaceMaintenanceData.RatesDataCode = System.Convert.ToInt32(combo0.DataObject[1]);
							replaceMaintenanceData.ElementCode = System.Convert.ToInt32(combo0.DataObject[9]);
							replaceMaintenanceData.SubelementCode = System.Convert.ToInt32(combo0.DataObject[10]);
							replaceMaintenanceData.ConditionCode = System.Convert.ToInt32(combo1.DataObject[1]);
							replaceMaintenanceData.PriorityCode = System.Convert.ToInt32(combo2.DataObject[1]);
							replaceMaintenanceData.Quantity = System.Convert.ToDouble(ReplaceQuantity.Text);
							replaceMaintenanceData.Cost = System.Convert.ToDouble(ReplaceCost.Text);
							replaceMaintenanceData.CostOverride = ReplaceCostOverride.Checked;
                            replaceMaintenanceData.ScaffoldCode = ReplaceScaffoldCode;
                            replaceMaintenanceData.ScaffoldQuantity = System.Convert.ToInt16(ReplaceScaffoldQuantity.Text);
                            replaceMaintenanceData.ScaffoldCost = System.Convert.ToDouble(ReplaceScaffoldCost.Text);
                            replaceMaintenanceData.OriginalActionYear = aveYear;
                            replaceMaintenanceData.OriginalCost = System.Convert.ToDouble(ReplaceCost.Text);
                            replaceMaintenanceData.OriginalScaffoldCost = System.Convert.ToDouble(ReplaceScaffoldCost.Text);
                            maintenanceDao.UpdateMaintenanceData(replaceMaintenanceData, server);

                            history.Action = "Update";
                            history.ProcedureName = "Property Assets\r\nEdit Planned Maintenance Attribute";
                            history.GetChangesMaintenance(oldReplacementMaintenanceData, replaceMaintenanceData);
                            history.TableName = "Surveys - Maintenance - Data";
                            history = historyDao.HistoryFindAddress(history, currentPropertyCode, server);
                            history.RecordDescription = HistoryFindMaintenanceDescription(FilterRateType, RatesDataCode);
                            historyDao.CreateHistory(history, server);

                            // m indexes mpResults, and row 0 has already been updated above. The
                            // check below moves to row 1 only if it exists and is another Replace
                            // row for this property.
                            int m = 0;
                            bool exitLoopYear;

                            if (mpResults.Length <= m + 1)
                            {
                                exitLoopYear = true;
                            }
                            else
                            {
                                m = m + 1;
                                exitLoopYear = System.Convert.ToInt32(mpResults[m]["PropertyCode"]) != currentPropertyCode || mpResults[m]["ActionType"].ToString() != "Replace";
                            }

                            // Each later existing row moves one life further on. For example, with
                            // a life of 20 and three Replace rows starting at year Y, the rows
                            // become Y, Y + 20 and Y + 40. Any row that would land past
                            // DecentHomesMaxYear is deleted instead of being updated.
                            while (!exitLoopYear)
							{
								aveYear += replaceLife;
								if (aveYear <= DecentHomesMaxYear)
								{
									replaceMaintenanceData = maintenanceDao.SelectMaintenanceData(ConvertAdapter.ToInt32(mpResults[m]["MaintenanceDataCode"]), server);
									replaceMaintenanceData.ActionYear = aveYear;
                                    replaceMaintenanceData.Category1Code = System.Convert.ToInt32(combo0.DataObject[2]);
                                    replaceMaintenanceData.Category2Code = System.Convert.ToInt32(combo0.DataObject[3]);
                                    replaceMaintenanceData.Category3Code = System.Convert.ToInt32(combo0.DataObject[4]);
                                    replaceMaintenanceData.Category4Code = System.Convert.ToInt32(combo0.DataObject[5]);
									replaceMaintenanceData.RatesItemCode = FilterRatesItemCode;
									replaceMaintenanceData.RatesHeaderCode = System.Convert.ToInt32(combo0.DataObject[0]);
									replaceMaintenanceData.RatesDataCode = System.Convert.ToInt32(combo0.DataObject[1]);
									replaceMaintenanceData.ElementCode = System.Convert.ToInt32(combo0.DataObject[9]);
									replaceMaintenanceData.SubelementCode = System.Convert.ToInt32(combo0.DataObject[10]);
									// Rows after the first take the default condition and priority
									// codes, not the user's choices for the first replacement.
									replaceMaintenanceData.ConditionCode = System.Convert.ToInt32(defaultDHConditionCode);
									replaceMaintenanceData.PriorityCode = System.Convert.ToInt32(defaultDHPriorityCode);
									replaceMaintenanceData.Quantity = System.Convert.ToDouble(ReplaceQuantity.Text);
									replaceMaintenanceData.Cost = System.Convert.ToDouble(ReplaceCost.Text);
									replaceMaintenanceData.CostOverride = ReplaceCostOverride.Checked;
                                    replaceMaintenanceData.ScaffoldCode = ReplaceScaffoldCode;
                                    replaceMaintenanceData.ScaffoldQuantity = System.Convert.ToInt16(ReplaceScaffoldQuantity.Text);
									replaceMaintenanceData.ScaffoldCost = System.Convert.ToDouble(ReplaceScaffoldCost.Text);
									replaceMaintenanceData.OriginalActionYear = aveYear;
									replaceMaintenanceData.OriginalCost = System.Convert.ToDouble(ReplaceCost.Text);
									replaceMaintenanceData.OriginalScaffoldCost = System.Convert.ToDouble(ReplaceScaffoldCost.Text);
									maintenanceDao.UpdateMaintenanceData(replaceMaintenanceData, server);
								}
								else
								{
									maintenanceDao.DeleteMaintenanceData(ConvertAdapter.ToInt32(mpResults[m]["MaintenanceDataCode"]), server);
								}


								// The loop ends at the last row, or at the first row that belongs
								// to another property or is not a Replace row.
								if (mpResults.Length == m + 1)
								{
									exitLoopYear = true;
								}
								else
								{
									m = m + 1;
									exitLoopYear = System.Convert.ToInt32(mpResults[m]["PropertyCode"]) != currentPropertyCode || mpResults[m]["ActionType"].ToString() != "Replace";
								}
							}

							// Continues the schedule beyond the existing rows, adding one row per
							// replaceLife while it stays within DecentHomesMaxYear. The last
							// loaded record serves as the template, and only its years and codes
							// are changed before each CreateMaintenanceData call.
							aveYear += replaceLife;
							mpData = replaceMaintenanceData;
							while (aveYear <= DecentHomesMaxYear)
							{
								mpData.ActionYear = aveYear;
								mpData.ConditionCode = defaultDHConditionCode;
								mpData.PriorityCode = defaultDHPriorityCode;
								mpData.OriginalActionYear = aveYear;
								maintenanceDao.CreateMaintenanceData(mpData, server);
								aveYear += replaceLife;
							}

							// Cyclical maintenance is looked up through the first Replace row's
							// header. A null result means the header has no cyclical link, so
							// nothing is changed.
							int headerCodeToCheck = Convert.ToInt32(mpResults[0]["MaintenanceHeaderCode"]);
							CyclicalHeader cyclicalHeader = cyclicalHeaderDao.SelectCyclicalHeader(headerCodeToCheck, server);

							// updateCyclicals can only be true when InstallationDate has a value,
							// so the .Value read below always has a date.
							if (updateCyclicals && cyclicalHeader != null)
							{
								server.Execute(@"
update [Surveys - Maintenance - Header]
set [CyclicalStartDate] = " + SqlHelpers.ConvertDateSqlString(InstallationDate.NullableValue) + @"
where [MaintenanceHeaderCode] = " + headerCodeToCheck);

								// The header's CyclicalStartDate is written first. The next
								// scheduled cyclical entry is then fetched and the existing
								// schedule is rebuilt from the installation date.
								CyclicalData nextCyclical = buss.GetNextScheduledCyclicalMaintenance(cyclicalHeader.MaintenanceHeaderCode, server);

								buss.UpdateExistingCyclicalSchedule(cyclicalHeader, nextCyclical, InstallationDate.NullableValue.Value, server);
							}
						}  // End If Replace to be recorded
					}

					// Begin: Decent Homes Update
					if (FilterRateType == "Replace")
                    {
                        // This step runs for Replace selections on each pass of the property loop.
                        // Each call receives the whole PropertyArray together with the selection's
                        // rates data code.
                        DecentHomesBusObj decentHomesBuss = new DecentHomesBusObj();
                        RatesDataCode = CurrentSelection.RatesDataCode;
                        bool boolIgnored = false;
                        // The age passed on is full life minus remaining life, as a string. For
                        // example, ReplaceLife 30 and RepairLife 12 give "18". Non-numeric
                        // RepairLife text throws here and rolls the batch back.
                        string intAgeValue = System.Convert.ToString(System.Convert.ToInt32(ReplaceLife.Text) - System.Convert.ToInt32(RepairLife.Text));
                        // The condition counts as worse only when the Replace condition text is
                        // exactly "D" or "E".
                        bool boolWorse = ReplaceCondition.Text == "D" || ReplaceCondition.Text == "E";

                        decentHomesBuss.UpdateDH2Data(PropertyArray, RatesDataCode, boolIgnored, intAgeValue, boolWorse, server);
					}

				} // End Do for selected addresses

				// The commit runs only after every property has been processed, so a failure on
				// any property undoes the updates already made for earlier ones.
				server.CommitTransaction();
			}
			catch (Exception ex)
			{
				// Rolls back every update, delete, insert, header change and history write made in
				// this save, then reports the exception.
				server.RollbackTransaction();
				Utilities.HandleException(ex);
			}


			return true;
		}
	}
}

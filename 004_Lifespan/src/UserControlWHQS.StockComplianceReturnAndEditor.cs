/*
 * Produces a WG Return spreadsheet and handles the editing and report-merging events for the WHQS
 * user control. The menu handler loads WHQS survey rows joined to their properties under the
 * current property filters. It sorts each dwelling per component into "fully compliant" or
 * "compliant subject to acceptable fails" tallies. It then writes those tallies into two tables of
 * an Aspose.Cells workbook and opens the saved file. Mouse, click and key events on class and cost
 * controls all end in one routine that opens a modal WHQS edit dialog. A nested Aspose.Words merge
 * callback rewrites merged field text as Yes/No, "Not Applicable" or en-GB currency.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using System.Text.RegularExpressions;

using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Business_Objects;
using Lifespan.Custom_Controls;

namespace Lifespan
{
	public partial class UserControlWHQS : System.Windows.Forms.UserControl
	{
        private void wGReturnStockComplianceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Created before the try so the finally block can dispose it on every exit path. If
            // this call itself throws, the exception leaves the handler without the catch's
            // message.
            SQLServer sqlserver = Utilities.CreateSqlServer();


            try
            {
                // The finally block always puts the cursor back, including when the report fails.
                Cursor = Cursors.WaitCursor;

                Data_Access_Objects.WHQSDao dao = new Data_Access_Objects.WHQSDao();
                EcohomesBusObj bus = new EcohomesBusObj();
                WhqsBusObj bo = new WhqsBusObj();

                // Names the two tables that the FROM clause below already brings in. The
                // custom-filter join builder receives this list together with false.
                ArrayList tables = new ArrayList();
                tables.Add("Surveys - Properties");
                tables.Add("Surveys - WHQS");

                string query_first_part = Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
                // With no custom filter, the WHERE clause holds only the asset filter. Otherwise
                // the custom filter is wrapped in parentheses so an OR inside it cannot bind to
                // the following "and". For example, "a or b" becomes "(a or b) and ".
                if (!string.IsNullOrEmpty(query_first_part))
                {
                    query_first_part = "(" + query_first_part + ") and ";
                }

                // Selects every column of each WHQS survey that has a matching property row,
                // restricted by the custom filter joins and conditions and the current asset
                // filter.
                DataTable dt = sqlserver.GetDataTable("\r\n" +
                                                     "select * \r\n" +
                                                    "from [Surveys - WHQS]\r\n" +
                                                    "inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode]\r\n" +
                                                    Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(tables, false) + "\r\n\r\n" +
                                                    "where " + query_first_part + Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery());
                 
                // Both tallies use the same eleven keys, and every increment and read must spell a
                // key exactly this way. Setting an unknown key through the indexer would add a new
                // entry. Reading an unknown key yields null, which Convert.ToInt32 turns into 0.
                // Values are stored as boxed objects, which is why each increment goes through
                // Convert.ToInt32.
                Hashtable Fully_compliant_stock = new Hashtable();
                Fully_compliant_stock.Add("Roofs & Associated Components", 0);
                Fully_compliant_stock.Add("Windows", 0);
                Fully_compliant_stock.Add("External Doors", 0);
                Fully_compliant_stock.Add("Kitchens", 0);
                Fully_compliant_stock.Add("Bathrooms", 0);
                Fully_compliant_stock.Add("Energy Rating (SAP ≥ 65)", 0);
                Fully_compliant_stock.Add("Central Heating systems", 0);
                Fully_compliant_stock.Add("Electrical Systems", 0);
                Fully_compliant_stock.Add("Mains Powered Smoke Detectors", 0);
                Fully_compliant_stock.Add("Gardens and External Storage", 0);
                Fully_compliant_stock.Add("All Components", 0);

                Hashtable Compliant_stock_subject_to_acceptable_fails = new Hashtable();
                Compliant_stock_subject_to_acceptable_fails.Add("Roofs & Associated Components", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Windows", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("External Doors", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Kitchens", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Bathrooms", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Energy Rating (SAP ≥ 65)", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Central Heating systems", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Electrical Systems", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Mains Powered Smoke Detectors", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("Gardens and External Storage", 0);
                Compliant_stock_subject_to_acceptable_fails.Add("All Components", 0);

                // Each component is judged separately, so one dwelling can add to several
                // component rows and also to "All Components".
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    // Maps the joined row onto the WHQS transfer object whose class strings drive
                    // the tests below.
                    Lifespan.Transfer_Objects.Whqs whqs = dao.DataRowToWhqs(dt.Rows[i]);

                    #region 1. Roofs & Associated Component

                    // A component is counted only if none of its class strings equals "Fail"
                    // exactly; the comparison is case-sensitive. For example, if R1_1Class is
                    // "Fail", neither tally moves. If neither is "Fail" and R1_3Class starts with
                    // "AF", the acceptable-fails tally gains one; otherwise the fully-compliant
                    // tally does. The StartsWith calls need each class string to be non-null.
                    if (whqs.R1_3Class != "Fail" && whqs.R1_1Class != "Fail")
                    {
                        if (whqs.R1_1Class.StartsWith("AF") || whqs.R1_3Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Roofs & Associated Components"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Roofs & Associated Components"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Roofs & Associated Components"] = Convert.ToInt32(Fully_compliant_stock["Roofs & Associated Components"]) + 1;
                        }
                    }

                    #endregion

                    #region 2. Windows

                    // Windows is judged on three classes, R2_12, R2_15 and R3_3. A single "AF"
                    // prefix among them is enough to move the dwelling into the acceptable-fails
                    // column.
                    if (whqs.R2_12Class != "Fail" && whqs.R2_15Class != "Fail" && whqs.R3_3Class != "Fail")
                    {
                        if (whqs.R2_12Class.StartsWith("AF") || whqs.R2_15Class.StartsWith("AF") || whqs.R3_3Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Windows"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Windows"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Windows"] = Convert.ToInt32(Fully_compliant_stock["Windows"]) + 1;
                        }
                    }

                    #endregion

                    #region 3. External Doors

                    // Uses the R2_15 and R3_3 classes, so its outcome follows the same two values
                    // as the last two window tests.
                    if (whqs.R2_15Class != "Fail" && whqs.R3_3Class != "Fail")
                    {
                        if (whqs.R2_15Class.StartsWith("AF") || whqs.R3_3Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["External Doors"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["External Doors"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["External Doors"] = Convert.ToInt32(Fully_compliant_stock["External Doors"]) + 1;
                        }
                    }

                    #endregion

                    #region 4. Kitchens

                    // Kitchens need all twelve listed classes to avoid "Fail". R7_4, R7_5 and R7_6
                    // are shared with the bathroom and garden tests, so one failing value there
                    // removes the dwelling from several components at once.
                    if (whqs.R2_2Class != "Fail" && whqs.R2_3Class != "Fail" && whqs.R2_4Class != "Fail" && whqs.R2_5Class != "Fail"
                     && whqs.R2_6Class != "Fail" && whqs.R3_10Class != "Fail" && whqs.R4_1Class != "Fail" && whqs.R4_2Class != "Fail"
                     && whqs.R7_1Class != "Fail" && whqs.R7_4Class != "Fail" && whqs.R7_5Class != "Fail" && whqs.R7_6Class != "Fail")
                    {
                        if (whqs.R2_2Class.StartsWith("AF") || whqs.R2_3Class.StartsWith("AF") || whqs.R2_4Class.StartsWith("AF") || whqs.R2_5Class.StartsWith("AF")
                         || whqs.R2_6Class.StartsWith("AF") || whqs.R3_10Class.StartsWith("AF") || whqs.R4_1Class.StartsWith("AF") || whqs.R4_2Class.StartsWith("AF")
                         || whqs.R7_1Class.StartsWith("AF") || whqs.R7_4Class.StartsWith("AF") || whqs.R7_5Class.StartsWith("AF") || whqs.R7_6Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Kitchens"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Kitchens"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Kitchens"] = Convert.ToInt32(Fully_compliant_stock["Kitchens"]) + 1;
                        }
                    }

                    #endregion

                    #region 5. Bathrooms

                    // Seven classes decide bathrooms; R7_5 and R7_6 are the same fields used by
                    // the kitchen test.
                    if (whqs.R2_7aClass != "Fail" && whqs.R3_10aClass != "Fail" && whqs.R4_8Class != "Fail" && whqs.R4_9Class != "Fail" && whqs.R4_10Class != "Fail" && whqs.R7_5Class != "Fail" && whqs.R7_6Class != "Fail")
                    {
                        if (whqs.R2_7aClass.StartsWith("AF") || whqs.R3_10aClass.StartsWith("AF") || whqs.R4_8Class.StartsWith("AF") || whqs.R4_9Class.StartsWith("AF") || whqs.R4_10Class.StartsWith("AF") || whqs.R7_5Class.StartsWith("AF") || whqs.R7_6Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Bathrooms"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Bathrooms"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Bathrooms"] = Convert.ToInt32(Fully_compliant_stock["Bathrooms"]) + 1;
                        }
                    }

                    #endregion

                    #region 6. Energy Rating (SAP ≥ 65)

                    // The energy rating test uses R3_1 and R3_2. The central heating test below
                    // reuses both and adds R2_13 and R3_5, so a dwelling failing energy rating
                    // also fails heating.
                    if (whqs.R3_1Class != "Fail" && whqs.R3_2Class != "Fail")
                    {
                        if (whqs.R3_1Class.StartsWith("AF") || whqs.R3_2Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Energy Rating (SAP ≥ 65)"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Energy Rating (SAP ≥ 65)"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Energy Rating (SAP ≥ 65)"] = Convert.ToInt32(Fully_compliant_stock["Energy Rating (SAP ≥ 65)"]) + 1;
                        }
                    }

                    #endregion

                    #region 7. Central Heating systems

                    if (whqs.R2_13Class != "Fail" && whqs.R3_1Class != "Fail" && whqs.R3_2Class != "Fail" && whqs.R3_5Class != "Fail")
                    {
                        if (whqs.R2_13Class.StartsWith("AF") || whqs.R3_1Class.StartsWith("AF") || whqs.R3_2Class.StartsWith("AF") || whqs.R3_5Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Central Heating systems"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Central Heating systems"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Central Heating systems"] = Convert.ToInt32(Fully_compliant_stock["Central Heating systems"]) + 1;
                        }
                    }

                    #endregion

                    #region 8. Electrical Systems

                    // Only one class decides this component, so the dwelling is counted in exactly
                    // one of the two tallies unless R2_14Class is "Fail".
                    if (whqs.R2_14Class != "Fail")
                    {
                        if (whqs.R2_14Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Electrical Systems"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Electrical Systems"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Electrical Systems"] = Convert.ToInt32(Fully_compliant_stock["Electrical Systems"]) + 1;
                        }
                    }

                    #endregion

                    #region 9. Mains Powered Smoke Detectors

                    // Smoke detectors depend only on R2_11Class, using the same Fail/AF rule as
                    // the other single-class component.
                    if (whqs.R2_11Class != "Fail")
                    {
                        if (whqs.R2_11Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Mains Powered Smoke Detectors"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Mains Powered Smoke Detectors"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Mains Powered Smoke Detectors"] = Convert.ToInt32(Fully_compliant_stock["Mains Powered Smoke Detectors"]) + 1;
                        }
                    }

                    #endregion

                    #region 10. Gardens and External Storage

                    // Six classes decide gardens; R7_4 and R7_6 also feed the kitchen result.
                    if (whqs.R2_17Class != "Fail" && whqs.R4_4Class != "Fail" && whqs.R7_4Class != "Fail" && whqs.R7_6Class != "Fail" && whqs.R7_8Class != "Fail" && whqs.R7_9Class != "Fail")
                    {
                        if (whqs.R2_17Class.StartsWith("AF") || whqs.R4_4Class.StartsWith("AF") || whqs.R7_4Class.StartsWith("AF") || whqs.R7_6Class.StartsWith("AF") || whqs.R7_8Class.StartsWith("AF") || whqs.R7_9Class.StartsWith("AF"))
                        {
                            Compliant_stock_subject_to_acceptable_fails["Gardens and External Storage"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Gardens and External Storage"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["Gardens and External Storage"] = Convert.ToInt32(Fully_compliant_stock["Gardens and External Storage"]) + 1;
                        }
                    }

                    #endregion

                    #region All Components, all compliant

                    // The overall figure comes from the object's own Compliant flag and
                    // dwellingHasAcceptableFailures, not from the ten component results above. The
                    // "All Components" counts therefore need not agree with the per-component
                    // counts.
                    if (whqs.Compliant)
                    {
                        if (dwellingHasAcceptableFailures(whqs))
                        {
                            Compliant_stock_subject_to_acceptable_fails["All Components"] = Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["All Components"]) + 1;
                        }
                        else
                        {
                            Fully_compliant_stock["All Components"] = Convert.ToInt32(Fully_compliant_stock["All Components"]) + 1;
                        }
                    }

                    #endregion
                }

                // The license is applied before the workbook is created so the Aspose.Cells
                // objects below are made under it.
                var aw = new AsposeCellsWrapper();
                aw.SetLicense();
                
                var workbook = new Aspose.Cells.Workbook();
                var sheet = workbook.Worksheets[0];
                sheet.Name = "WG Return";
                // Cell indices are zero-based, so starting at 1 leaves the first sheet row empty.
                // The layout that follows puts the Table 1 title at index 1, its headers at 3 and
                // its figures at 4. The Table 2 title goes at 8, its headers at 10 and the ten
                // components at 11 to 20.
                int rowPos = 1;
                
                var boldStyle = new Aspose.Cells.Style();
                boldStyle.Font.IsBold = true;
                // Medium top and bottom borders mark the header rows of both tables.
                var boldTopBorderedStyle = new Aspose.Cells.Style();
                boldTopBorderedStyle.Font.IsBold = true;
                boldTopBorderedStyle.Borders[Aspose.Cells.BorderType.TopBorder].LineStyle = Aspose.Cells.CellBorderType.Medium;
                boldTopBorderedStyle.Borders[Aspose.Cells.BorderType.BottomBorder].LineStyle = Aspose.Cells.CellBorderType.Medium;
                
                sheet.Cells[rowPos, 0].SetStyle(boldStyle);
                sheet.Cells[rowPos, 0].PutValue("Table 1 - Stock wholly compliant with the WHQS");

                rowPos += 2;
                // Table 1 styles only columns 1 and 2 as headers; column 0 is left blank and later
                // holds the row label.
                sheet.Cells[rowPos, 1].SetStyle(boldTopBorderedStyle);
                sheet.Cells[rowPos, 2].SetStyle(boldTopBorderedStyle);
                sheet.Cells[rowPos, 1].PutValue("Fully compliant stock");
                sheet.Cells[rowPos, 2].PutValue("Compliant stock subject to acceptable fails");

                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("1. Stock to be assessed");
                // Table 1 reports only the "All Components" tallies.
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["All Components"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["All Components"]));
                
                rowPos += 4;
                sheet.Cells[rowPos, 0].SetStyle(boldStyle);
                sheet.Cells[rowPos, 0].PutValue("Table 2 - Stock compliance with the WHQS by component");

                rowPos += 2;
                // Unlike Table 1, Table 2 also styles column 0 because it carries a "Component"
                // header.
                sheet.Cells[rowPos, 0].SetStyle(boldTopBorderedStyle);
                sheet.Cells[rowPos, 1].SetStyle(boldTopBorderedStyle);
                sheet.Cells[rowPos, 2].SetStyle(boldTopBorderedStyle);
                sheet.Cells[rowPos, 0].PutValue("Component");
                sheet.Cells[rowPos, 1].PutValue("Fully compliant stock for given component");
                sheet.Cells[rowPos, 2].PutValue("Compliant stock for given component subject to acceptable fails");
                
                rowPos++;
                // Each component row reads both tallies under the same key used when counting; the
                // labels here carry the numbering.
                sheet.Cells[rowPos, 0].PutValue("1. Roofs & Associated Components");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Roofs & Associated Components"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Roofs & Associated Components"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("2. Windows");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Windows"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Windows"]));

                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("3. External Doors");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["External Doors"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["External Doors"]));

                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("4. Kitchens");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Kitchens"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Kitchens"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("5. Bathrooms");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Bathrooms"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Bathrooms"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("6. Energy Rating (SAP ≥ 65)");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Energy Rating (SAP ≥ 65)"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Energy Rating (SAP ≥ 65)"]));

                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("7. Central Heating systems");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Central Heating systems"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Central Heating systems"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("8. Electrical Systems");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Electrical Systems"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Electrical Systems"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("9. Mains Powered Smoke Detectors");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Mains Powered Smoke Detectors"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Mains Powered Smoke Detectors"]));
                
                rowPos++;
                sheet.Cells[rowPos, 0].PutValue("10. Gardens and External Storage");
                sheet.Cells[rowPos, 1].PutValue(Convert.ToInt32(Fully_compliant_stock["Gardens and External Storage"]));
                sheet.Cells[rowPos, 2].PutValue(Convert.ToInt32(Compliant_stock_subject_to_acceptable_fails["Gardens and External Storage"]));
                
                // The returned name is the path that is handed straight to OpenInProgram, so the
                // report opens as soon as it is saved.
                var file_name = aw.SaveDocument(workbook, Aspose.Cells.SaveFormat.Excel97To2003, String.Empty);
                Utilities.OpenInProgram(file_name);
            }
            catch (System.Exception ex)
            {
                // Any failure in the query, the classification or the saving ends here, and no
                // spreadsheet is opened.
                Core.Utilities.HandleException("Unable to produce report at this time", ex);
            }
            finally
            {
                this.Cursor = Cursors.Default;
                sqlserver.Dispose();
            }
        }

        public delegate void ReloadAddressListDelegate();

		private delegate void updateCall(int PropertyCode);

		private delegate void clearCall();

        /// <summary>
        /// Users whose ModulesDecentHomes setting is not 1 get no dialog and no message.
        /// </summary>
        private void FormWHQS_Edit_Show(Object sender)
        {
            if (SystemSettings.CurrentUser.ModulesDecentHomes != 1)
                return;

            // updateControl is subscribed before the dialog opens so changes made in it can reach
            // this control.
            FormWHQS_Edit Edit = new FormWHQS_Edit();
            Edit.UpdateParentControl += new FormWHQS_Edit.UpdateHandler(updateControl);
            // Removing "Class" and "Cost" from the sender's name lets a pair of controls share one
            // item key: "R2_14Class" and "R2_14Cost" both become "R2_14". Replace removes every
            // occurrence anywhere in the name.
            Edit.LoadFormData(this.WHQS, ((Control)sender).Name.Replace("Class", string.Empty).Replace("Cost", string.Empty));
            Edit.Location = this.PointToScreen(this.Location);
            // ShowDialog blocks the caller until the edit form closes.
            Edit.ShowDialog();
        }

        /// <summary>
        /// A right click goes through FormWHQS_MenuStrip_Show, which itself opens the editor, so
        /// every mouse button ends at the same dialog.
        /// </summary>
        private void FormWHQS_Edit_Show_MouseDown(Object sender, System.Windows.Forms.MouseEventArgs e)
        {
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                FormWHQS_MenuStrip_Show(sender);
            }
            else
            {
                FormWHQS_Edit_Show(sender);
            }
        }

        /// <summary>
        /// Any key pressed while the control has focus opens the editor; the key itself is not
        /// inspected.
        /// </summary>
        private void FormWHQS_Edit_Show_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            FormWHQS_Edit_Show(sender);
        }

        private void FormWHQS_Edit_Show_Click(Object sender, System.EventArgs e)
        {
            FormWHQS_Edit_Show(sender);
        }

        /// <summary>
        /// Passes straight to the edit dialog, so the right-click path currently behaves the same
        /// as a left click.
        /// </summary>
        private void FormWHQS_MenuStrip_Show(Object sender)
        {
            FormWHQS_Edit_Show(sender);
        }

        /// <summary>
        /// This overload and the next share a name but take KeyPress and Click arguments, so one
        /// method name can serve both kinds of event.
        /// </summary>
        private void MenuStrip_Click_Show(object sender, System.Windows.Forms.KeyPressEventArgs e) 
        {
            FormWHQS_Edit_Show(sender);
        }

        private void MenuStrip_Click_Show(Object sender, System.EventArgs e)
        {
            FormWHQS_Edit_Show(sender);
        }

        /// <summary>
        /// Follows the same right-button split as FormWHQS_Edit_Show_MouseDown and also ends in the
        /// edit dialog.
        /// </summary>
        private void MenuStrip_MouseDown_Show(Object sender, System.Windows.Forms.MouseEventArgs e)
        {
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                FormWHQS_MenuStrip_Show(sender);
            }
            else
            {
                FormWHQS_Edit_Show(sender);
            }
        }

        /// <summary>
        /// Aspose.Words calls FieldMerging for each merge field during a mail merge. Assigning
        /// e.Text replaces the text put into the document; leaving it unassigned keeps the default
        /// merged value.
        /// </summary>
        private class HandleMergeField : Aspose.Words.Reporting.IFieldMergingCallback
        {
            /// <summary>
            /// The en-GB culture fixes the currency format; for example, 1234.5 is written as
            /// "£1,234.50".
            /// </summary>
            private CultureInfo culture = new CultureInfo("en-GB");

            public void FieldMerging(Aspose.Words.Reporting.FieldMergingArgs e)
            {
                // IsMatch is unanchored, so these patterns match "R1_" and similar prefixes
                // followed by any digit anywhere in the name. For example, "R2_14" matches the R2
                // pattern. The R6 and R7 patterns accept only the digits 1–8 and 1–9 after the
                // underscore.
                Regex R1_1_R1_3_Flags = new Regex(@"R1_([1]|[0-9])");
                Regex R2_2_R2_17_Flags = new Regex(@"R2_([1]|[0-9])");
                Regex R3_1_R3_10_Flags = new Regex(@"R3_([1]|[0-9])");
                Regex R4_1_R4_10_Flags = new Regex(@"R4_([1]|[0-9])");
                Regex R6_1_R6_8_Flags = new Regex(@"R6_[1-8]");
                Regex R7_1_R7_9_Flags = new Regex(@"R7_[1-9]");

                // Names containing Class, Cost, Attributes or Categories never take the Yes/No
                // path, even when they also match an item pattern.
                if (e.FieldName.Contains("Class") == false
                    && e.FieldName.Contains("Cost") == false
                    && e.FieldName.Contains("Attributes") == false
                    && e.FieldName.Contains("Categories") == false)
                {
                    // Override fields other than CompliantOverrideReason, the section and overall
                    // Compliant flags, R3_SAP, R5_1 and any name matching the item patterns are
                    // treated as booleans.
                    if ((e.FieldName.Contains("Override") && e.FieldName != "CompliantOverrideReason")
                       || (e.FieldName == "R1Compliant" || e.FieldName == "R2Compliant"
                        || e.FieldName == "R3Compliant" || e.FieldName == "R4Compliant"
                        || e.FieldName == "R5Compliant" || e.FieldName == "R6Compliant"
                        || e.FieldName == "R7Compliant" || e.FieldName == "Compliant"
                        || R1_1_R1_3_Flags.IsMatch(e.FieldName) || R2_2_R2_17_Flags.IsMatch(e.FieldName)
                        || e.FieldName == "R3_SAP" || R3_1_R3_10_Flags.IsMatch(e.FieldName)
                        || R4_1_R4_10_Flags.IsMatch(e.FieldName) || e.FieldName == "R5_1"
                        || R6_1_R6_8_Flags.IsMatch(e.FieldName) || R7_1_R7_9_Flags.IsMatch(e.FieldName)))
                    {
                        // A database null arrives as DBNull, whose ToString is empty, so such
                        // fields print "Not Applicable".
                        if (string.IsNullOrEmpty(e.FieldValue.ToString()))
                        {
                            e.Text = "Not Applicable";
                        }
                        else
                        {
                            // A value that cannot be read as a boolean is swallowed, and the field
                            // keeps its default merged text.
                            try
                            {
                                e.Text = ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(e.FieldValue.ToString()));
                            }
                            catch
                            {
                            }
                        }
                    }
                }

                // Cost fields fall outside the boolean block above, so only this currency
                // formatting applies to them. Empty values keep their default text.
                if (e.FieldName.Contains("Cost"))
                {
                    try
                    {
                        if (!string.IsNullOrEmpty(e.FieldValue.ToString()))
                        {
                            // double.Parse uses the current culture to read the value, while the
                            // output uses en-GB. A value that cannot be parsed leaves e.Text unset
                            // through the empty catch.
                            e.Text = double.Parse(e.FieldValue.ToString()).ToString("C", culture);
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            /// <summary>
            /// Image fields are left to Aspose's default handling.
            /// </summary>
            public void ImageFieldMerging(Aspose.Words.Reporting.ImageFieldMergingArgs args)
            {
            }
        }

	}
}

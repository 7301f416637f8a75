using System;
using System.Windows.Forms;

namespace Lifespan
{
    public partial class UserControlWHQS : UserControl
    {
        private void wGReturnWHQSAnalysisToolStripMenuItem_Click(object sender, EventArgs e)
        {
            var database = Core.Utilities.CreateSqlServer();

            try
            {
                Cursor = Cursors.WaitCursor;

                var dao = new Data_Access_Objects.WHQSDao();
                var ecohomesBo = new Business_Objects.EcohomesBusObj();
                var whqsBo = new Business_Objects.WhqsBusObj();

                var tableJoins = new System.Collections.ArrayList();
                tableJoins.Add("Surveys - Properties");
                tableJoins.Add("Surveys - WHQS");
                var filter = Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();

                if (!string.IsNullOrEmpty(filter))
                {
                    filter = "(" + filter + ") and ";
                }

                var dataTable = database.GetDataTable(@"
select * 
from [Surveys - WHQS]
inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode]
" + Core.Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(tableJoins, false) + @"

where " + filter + Core.Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery());

                var boldStyle = new Aspose.Cells.Style();
                boldStyle.Font.IsBold = true;

                var wrapper = new Core.AsposeCellsWrapper();
                wrapper.SetLicense();

                var excel = new Aspose.Cells.Workbook();
                var sheet = excel.Worksheets[0];
                sheet.Name = "WG Return";

                int row = 1;

                sheet.Cells[row, 0].SetStyle(boldStyle);
                sheet.Cells[row, 0].PutValue("WG Return - Analysis");

                row += 2;

                var boldBorderStyle = new Aspose.Cells.Style();
                boldBorderStyle.Font.IsBold = true;
                boldBorderStyle.Borders[Aspose.Cells.BorderType.BottomBorder].LineStyle = Aspose.Cells.CellBorderType.Medium;

                sheet.Cells[row, 0].PutValue("UPRN");
                sheet.Cells[row, 1].PutValue("Address1");
                sheet.Cells[row, 2].PutValue("Address2");
                sheet.Cells[row, 3].PutValue("Town");
                sheet.Cells[row, 4].PutValue("County");
                sheet.Cells[row, 5].PutValue("Postcode");
                sheet.Cells[row, 6].SetStyle(boldBorderStyle);
                sheet.Cells[row, 6].PutValue("Roofs & Associated Components");
                sheet.Cells[row, 7].PutValue("Structurally stable");
                sheet.Cells[row, 8].PutValue("Free from disrepair");
                sheet.Cells[row, 9].SetStyle(boldBorderStyle);
                sheet.Cells[row, 9].PutValue("Windows");
                sheet.Cells[row, 10].PutValue("Locks without automatic locking action");
                sheet.Cells[row, 11].PutValue("External doors and windows reasonably secure");
                sheet.Cells[row, 12].PutValue("External doors and windows adequately draught-proofed");
                sheet.Cells[row, 13].SetStyle(boldBorderStyle);
                sheet.Cells[row, 13].PutValue("External Doors");
                sheet.Cells[row, 14].PutValue("External doors and windows reasonably secure");
                sheet.Cells[row, 15].PutValue("External doors and windows adequately draught-proofed");

                sheet.Cells[row, 16].SetStyle(boldBorderStyle);
                sheet.Cells[row, 16].PutValue("Kitchens");
                sheet.Cells[row, 17].PutValue("Adequate space for cooker, refrigerator and washing machine");
                sheet.Cells[row, 18].PutValue("Sufficient clear space in front of appliances");
                sheet.Cells[row, 19].PutValue("Sufficient work surface for food preparation");
                sheet.Cells[row, 20].PutValue("Cupboard storage adequate and convenient");
                sheet.Cells[row, 21].PutValue("No. power sockets sufficient");
                sheet.Cells[row, 22].PutValue("Adequate ventilation to kitchen");
                sheet.Cells[row, 23].PutValue("Kitchen 15yrs old or less");
                sheet.Cells[row, 24].PutValue("Kitchen in good condition");
                sheet.Cells[row, 25].PutValue("Dwelling provides sufficient space");
                sheet.Cells[row, 26].PutValue("Internal and External storage space adequate");
                sheet.Cells[row, 27].PutValue("Dwelling layout meets cultural needs");
                sheet.Cells[row, 28].PutValue("Dwelling has necessary physical aids");

                sheet.Cells[row, 29].SetStyle(boldBorderStyle);
                sheet.Cells[row, 29].PutValue("Bathrooms");
                sheet.Cells[row, 30].PutValue("Flooring to bathroom safe");
                sheet.Cells[row, 31].PutValue("Adequate ventilation to bathroom");
                sheet.Cells[row, 32].PutValue("Bathroom 25yrs old or less");
                sheet.Cells[row, 33].PutValue("Bathroom in good condition");
                sheet.Cells[row, 34].PutValue("Shower and bath present");
                sheet.Cells[row, 35].PutValue("Dwelling layout meets cultural needs");
                sheet.Cells[row, 36].PutValue("Dwelling has necessary physical aids");

                sheet.Cells[row, 37].SetStyle(boldBorderStyle);
                sheet.Cells[row, 37].PutValue("Energy Rating (SAP ≥ 65)");
                sheet.Cells[row, 38].PutValue("Heating system heats to reasonable level");
                sheet.Cells[row, 39].PutValue("Heating system reasonably economical");
                sheet.Cells[row, 40].PutValue("RdSap 2005 rating");

                sheet.Cells[row, 41].SetStyle(boldBorderStyle);
                sheet.Cells[row, 41].PutValue("Central Heating Systems");
                sheet.Cells[row, 42].PutValue("Heating installations certified as safe");
                sheet.Cells[row, 43].PutValue("Heating system heats to reasonable level");
                sheet.Cells[row, 44].PutValue("Heating system reasonably economical");
                sheet.Cells[row, 45].PutValue("Hot water tank insulation effective");

                sheet.Cells[row, 46].SetStyle(boldBorderStyle);
                sheet.Cells[row, 46].PutValue("Electrical Systems");
                sheet.Cells[row, 47].PutValue("Electrical installations certified as safe");

                sheet.Cells[row, 48].SetStyle(boldBorderStyle);
                sheet.Cells[row, 48].PutValue("Mains Powered Smoke Detectors");
                sheet.Cells[row, 49].PutValue("Mains powered detectors on each floor");

                sheet.Cells[row, 50].SetStyle(boldBorderStyle);
                sheet.Cells[row, 50].PutValue("Gardens and External Storage");
                sheet.Cells[row, 51].PutValue("Rear garden maintainable, private, convenient and safe");
                sheet.Cells[row, 52].PutValue("Adequate facilities for drying and airing clothes");
                sheet.Cells[row, 53].PutValue("Internal and external storage space adequate");
                sheet.Cells[row, 54].PutValue("Dwelling has necessary physical aids");
                sheet.Cells[row, 55].PutValue("Level area 10m2 accessible from house");
                sheet.Cells[row, 56].PutValue("Paved access to drying line and gate");

                sheet.Cells[row, 57].SetStyle(boldBorderStyle);
                sheet.Cells[row, 57].PutValue("All Components");
                sheet.Cells[row, 58].PutValue("Dwelling is WHQS compliant");

                row += 2;

                for (int counter = 0; counter < dataTable.Rows.Count; counter++)
                {
                    var whqs = dao.DataRowToWhqs(dataTable.Rows[counter]);

                    sheet.Cells[row, 0].PutValue(dataTable.Rows[counter]["UPRN"]);
                    sheet.Cells[row, 1].PutValue(dataTable.Rows[counter]["Address1"]);
                    sheet.Cells[row, 2].PutValue(dataTable.Rows[counter]["Address2"]);
                    sheet.Cells[row, 3].PutValue(dataTable.Rows[counter]["Town"]);
                    sheet.Cells[row, 4].PutValue(dataTable.Rows[counter]["County"]);
                    sheet.Cells[row, 5].PutValue(dataTable.Rows[counter]["Postcode"]);

                    // Roofs & Associated Components
                    sheet.Cells[row, 7].PutValue(whqs.R1_1Class);
                    sheet.Cells[row, 8].PutValue(whqs.R1_3Class);
                    if (whqs.R1_3Class != "Fail" && whqs.R1_1Class != "Fail")
                    {
                        if (whqs.R1_1Class.StartsWith("AF") || whqs.R1_3Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 6].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 6].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 6].PutValue("Fail");
                    }

                    // Windows
                    sheet.Cells[row, 10].PutValue(whqs.R2_12Class);
                    sheet.Cells[row, 11].PutValue(whqs.R2_15Class);
                    sheet.Cells[row, 12].PutValue(whqs.R3_3Class);
                    if (whqs.R2_12Class != "Fail" && whqs.R2_15Class != "Fail" && whqs.R3_3Class != "Fail")
                    {
                        if (whqs.R2_12Class.StartsWith("AF") || whqs.R2_15Class.StartsWith("AF") || whqs.R3_3Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 9].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 9].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 9].PutValue("Fail");
                    }

                    // External Doors
                    sheet.Cells[row, 14].PutValue(whqs.R2_15Class);
                    sheet.Cells[row, 15].PutValue(whqs.R3_3Class);
                    if (whqs.R2_15Class != "Fail" && whqs.R3_3Class != "Fail")
                    {
                        if (whqs.R2_15Class.StartsWith("AF") || whqs.R3_3Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 13].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 13].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 13].PutValue("Fail");
                    }
                    
                    // Kitchens
                    sheet.Cells[row, 17].PutValue(whqs.R2_2Class);
                    sheet.Cells[row, 18].PutValue(whqs.R2_3Class);
                    sheet.Cells[row, 19].PutValue(whqs.R2_4Class);
                    sheet.Cells[row, 20].PutValue(whqs.R2_5Class);
                    sheet.Cells[row, 21].PutValue(whqs.R2_6Class);
                    sheet.Cells[row, 22].PutValue(whqs.R3_10Class);
                    sheet.Cells[row, 23].PutValue(whqs.R4_1Class);
                    sheet.Cells[row, 24].PutValue(whqs.R4_2Class);
                    sheet.Cells[row, 25].PutValue(whqs.R7_1Class);
                    sheet.Cells[row, 26].PutValue(whqs.R7_4Class);
                    sheet.Cells[row, 27].PutValue(whqs.R7_5Class);
                    sheet.Cells[row, 28].PutValue(whqs.R7_6Class);
                    if (whqs.R2_2Class != "Fail" && whqs.R2_3Class != "Fail" && whqs.R2_4Class != "Fail"
                        && whqs.R2_5Class != "Fail" && whqs.R2_6Class != "Fail" && whqs.R3_10Class != "Fail"
                        && whqs.R4_1Class != "Fail" && whqs.R4_2Class != "Fail" && whqs.R7_1Class != "Fail"
                        && whqs.R7_4Class != "Fail" && whqs.R7_5Class != "Fail" && whqs.R7_6Class != "Fail")
                    {
                        if (whqs.R2_2Class.StartsWith("AF") || whqs.R2_3Class.StartsWith("AF") || whqs.R2_4Class.StartsWith("AF") || whqs.R2_5Class.StartsWith("AF")
                            || whqs.R2_6Class.StartsWith("AF") || whqs.R3_10Class.StartsWith("AF") || whqs.R4_1Class.StartsWith("AF") || whqs.R4_2Class.StartsWith("AF")
                            || whqs.R7_1Class.StartsWith("AF") || whqs.R7_4Class.StartsWith("AF") || whqs.R7_5Class.StartsWith("AF") || whqs.R7_6Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 16].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 16].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 16].PutValue("Fail");
                    }

                    // Bathrooms
                    sheet.Cells[row, 30].PutValue(whqs.R2_7aClass);
                    sheet.Cells[row, 31].PutValue(whqs.R3_10aClass);
                    sheet.Cells[row, 32].PutValue(whqs.R4_8Class);
                    sheet.Cells[row, 33].PutValue(whqs.R4_9Class);
                    sheet.Cells[row, 34].PutValue(whqs.R4_10Class);
                    sheet.Cells[row, 35].PutValue(whqs.R7_5Class);
                    sheet.Cells[row, 36].PutValue(whqs.R7_6Class);
                    if (whqs.R2_7aClass != "Fail" && whqs.R3_10aClass != "Fail" && whqs.R4_8Class != "Fail" && whqs.R4_9Class != "Fail"
                        && whqs.R4_10Class != "Fail" && whqs.R7_5Class != "Fail" && whqs.R7_6Class != "Fail")
                    {
                        if (whqs.R2_7aClass.StartsWith("AF") || whqs.R3_10aClass.StartsWith("AF") || whqs.R4_8Class.StartsWith("AF") || whqs.R4_9Class.StartsWith("AF")
                            || whqs.R4_10Class.StartsWith("AF") || whqs.R7_5Class.StartsWith("AF") || whqs.R7_6Class.StartsWith("AF")) 
                        {
                            sheet.Cells[row, 29].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 29].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 29].PutValue("Fail");
                    }

                    // Energy
                    var rdSap2005 = ecohomesBo.GetRdSap2005Rating(whqs.PropertyCode, database);
                    sheet.Cells[row, 38].PutValue(whqs.R3_1Class);
                    sheet.Cells[row, 39].PutValue(whqs.R3_2Class);
                    sheet.Cells[row, 40].PutValue(rdSap2005);
                    if (whqs.R3_1Class != "Fail" && whqs.R3_2Class != "Fail")
                    {
                        if (whqs.R3_1Class.StartsWith("AF") || whqs.R3_2Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 37].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 37].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 37].PutValue("Fail");
                    }

                    // Central Heating
                    sheet.Cells[row, 42].PutValue(whqs.R2_13Class);
                    sheet.Cells[row, 43].PutValue(whqs.R3_1Class);
                    sheet.Cells[row, 44].PutValue(whqs.R3_2Class);
                    sheet.Cells[row, 45].PutValue(whqs.R3_5Class);
                    if (whqs.R2_13Class != "Fail" && whqs.R3_1Class != "Fail" && whqs.R3_2Class != "Fail" && whqs.R3_5Class != "Fail")
                    {
                        if (whqs.R2_13Class.StartsWith("AF") || whqs.R3_1Class.StartsWith("AF") || whqs.R3_2Class.StartsWith("AF") || whqs.R3_5Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 41].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 41].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 41].PutValue("Fail");
                    }

                    // Electrical Systems
                    sheet.Cells[row, 47].PutValue(whqs.R2_14Class);
                    if (whqs.R2_14Class != "Fail")
                    {
                        if (whqs.R2_14Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 46].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 46].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 46].PutValue("Fail");
                    }

                    // Mains Powered Smoke Detectors
                    sheet.Cells[row, 49].PutValue(whqs.R2_11Class);
                    if (whqs.R2_11Class != "Fail")
                    {
                        if (whqs.R2_11Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 48].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 48].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 48].PutValue("Fail");
                    }

                    // Gardens and External Storage
                    sheet.Cells[row, 51].PutValue(whqs.R2_17Class);
                    sheet.Cells[row, 52].PutValue(whqs.R4_4Class);
                    sheet.Cells[row, 53].PutValue(whqs.R7_4Class);
                    sheet.Cells[row, 54].PutValue(whqs.R7_6Class);

                    sheet.Cells[row, 55].PutValue(whqs.R7_8Class);
                    sheet.Cells[row, 56].PutValue(whqs.R7_9Class);
                    
                    if (whqs.R2_17Class != "Fail" && whqs.R4_4Class != "Fail" && whqs.R7_4Class != "Fail"
                        && whqs.R7_6Class != "Fail" && whqs.R7_8Class != "Fail" && whqs.R7_9Class != "Fail")
                    {
                        if (whqs.R2_17Class.StartsWith("AF") || whqs.R4_4Class.StartsWith("AF") || whqs.R7_4Class.StartsWith("AF")
                            || whqs.R7_6Class.StartsWith("AF") || whqs.R7_8Class.StartsWith("AF") || whqs.R7_9Class.StartsWith("AF"))
                        {
                            sheet.Cells[row, 50].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 50].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 50].PutValue("Fail");
                    }

                    // WHQS?
                    sheet.Cells[row, 58].PutValue(whqs.Compliant);
                    if (whqs.Compliant)
                    {
                        if (dwellingHasAcceptableFailures(whqs))
                        {
                            sheet.Cells[row, 57].PutValue("AF");
                        }
                        else
                        {
                            sheet.Cells[row, 57].PutValue("Pass");
                        }
                    }
                    else
                    {
                        sheet.Cells[row, 57].PutValue("Fail");
                    }

                    row++;
                }

                var filename = wrapper.SaveDocument(excel, Aspose.Cells.SaveFormat.Excel97To2003, string.Empty);
                Core.Utilities.OpenInProgram(filename);
            }
            catch (Exception odbcException)
            {
                Lifespan.Core.Utilities.HandleException("Unable to produce report at this time", odbcException);
            }
            finally
            {
                Cursor = Cursors.Default;
                database.Dispose();
            }
            
        }

        private bool dwellingHasAcceptableFailures(Transfer_Objects.Whqs whqs)
        {
            int count = 0;

            if (whqs.R1_1Class.StartsWith("AF")) count++;
            if (whqs.R1_2Class.StartsWith("AF")) count++;
            if (whqs.R1_3Class.StartsWith("AF")) count++;

            if (whqs.R2_1Class.StartsWith("AF")) count++;
            if (whqs.R2_2Class.StartsWith("AF")) count++;
            if (whqs.R2_3Class.StartsWith("AF")) count++;
            if (whqs.R2_4Class.StartsWith("AF")) count++;
            if (whqs.R2_5Class.StartsWith("AF")) count++;
            if (whqs.R2_6Class.StartsWith("AF")) count++;
            if (whqs.R2_7Class.StartsWith("AF")) count++;
            if (whqs.R2_7aClass.StartsWith("AF")) count++;
            if (whqs.R2_8Class.StartsWith("AF")) count++;
            if (whqs.R2_9Class.StartsWith("AF")) count++;
            if (whqs.R2_10Class.StartsWith("AF")) count++;
            if (whqs.R2_11Class.StartsWith("AF")) count++;
            if (whqs.R2_12Class.StartsWith("AF")) count++;
            if (whqs.R2_13Class.StartsWith("AF")) count++;
            if (whqs.R2_14Class.StartsWith("AF")) count++;
            if (whqs.R2_15Class.StartsWith("AF")) count++;
            if (whqs.R2_17Class.StartsWith("AF")) count++;

            if (whqs.R3_1Class.StartsWith("AF")) count++;
            if (whqs.R3_2Class.StartsWith("AF")) count++;
            if (whqs.R3_3Class.StartsWith("AF")) count++;
            if (whqs.R3_4Class.StartsWith("AF")) count++;
            if (whqs.R3_5Class.StartsWith("AF")) count++;
            if (whqs.R3_10Class.StartsWith("AF")) count++;
            if (whqs.R3_10aClass.StartsWith("AF")) count++;

            if (whqs.R4_1Class.StartsWith("AF")) count++;
            if (whqs.R4_2Class.StartsWith("AF")) count++;
            if (whqs.R4_8Class.StartsWith("AF")) count++;
            if (whqs.R4_9Class.StartsWith("AF")) count++;
            if (whqs.R4_10Class.StartsWith("AF")) count++;

            if (whqs.R5_1Class.StartsWith("AF")) count++;

            if (whqs.R6_1Class.StartsWith("AF")) count++;
            if (whqs.R6_2Class.StartsWith("AF")) count++;
            if (whqs.R6_3Class.StartsWith("AF")) count++;
            if (whqs.R6_1Class.StartsWith("AF")) count++;
            if (whqs.R6_2Class.StartsWith("AF")) count++;
            if (whqs.R6_3Class.StartsWith("AF")) count++;
            if (whqs.R6_4Class.StartsWith("AF")) count++;
            if (whqs.R6_5Class.StartsWith("AF")) count++;
            if (whqs.R6_6Class.StartsWith("AF")) count++;
            if (whqs.R6_7Class.StartsWith("AF")) count++;
            if (whqs.R6_8Class.StartsWith("AF")) count++;

            if (whqs.R7_1Class.StartsWith("AF")) count++;
            if (whqs.R7_4Class.StartsWith("AF")) count++;
            if (whqs.R7_5Class.StartsWith("AF")) count++;
            if (whqs.R7_6Class.StartsWith("AF")) count++;
            if (whqs.R7_8Class.StartsWith("AF")) count++;
            if (whqs.R7_9Class.StartsWith("AF")) count++;

            return count > 0;
        }
        
    }
}

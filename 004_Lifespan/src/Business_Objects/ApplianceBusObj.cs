/*
 * Builds two Excel reports of boiler and appliance data for a chosen set of properties: a
 * servicing list ordered by next service date, and a performance sheet showing the days between
 * appointment and service with per-visit averages. The caller sets the public fields first,
 * subscribes to the progress events, and then calls one Generate method. Each method runs its SQL
 * through a SQLServer instance and writes the table into a new Aspose workbook. It saves the
 * workbook through the shared wrapper and then opens the file or reports its path. Progress is
 * reported as each row is written, and CancelledEvent is raised at the end whether or not
 * generation succeeded.
 */
using System;
using System.Windows.Forms;
using System.Data;
using Lifespan;
using Lifespan.Core;
using Lifespan.Common;
using Aspose.Cells;

namespace Lifespan.Business_Objects
{
    public class ApplianceBusObj
    {
        /// <summary>
        /// Appended as-is after "in" in both queries, so it must already be a complete SQL list
        /// with its parentheses, for example ('P1','P2').
        /// </summary>
        public string PropertyCodeInCriteria;
        /// <summary>
        /// Output format passed to cells.SaveDocument, which picks the saved file's type from it.
        /// </summary>
        public SaveFormat format;
        /// <summary>
        /// Report name passed to SaveDocument along with the workbook and format.
        /// </summary>
        public string CustomReportName;
        /// <summary>
        /// When true, the saved file is opened with Utilities.OpenInProgram; otherwise a message
        /// box shows the saved path.
        /// </summary>
        public bool LaunchAfterExport;

        /// <summary>
        /// Raised once the row count is known, so a listener can size a progress bar to one step
        /// per data row.
        /// </summary>
        public delegate void ResetProgressEventDelegate(int maximum, int step);

        public event ResetProgressEventDelegate ResetProgressEvent;

        /// <summary>
        /// PerformAStep is passed as true by every call here, so each call advances the listener's
        /// progress by one step.
        /// </summary>
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);

        public event UpdateProgressEventDelegate UpdateProgressEvent;

        /// <summary>
        /// Raised from the finally blocks, so it fires after success and after a handled failure
        /// alike.
        /// </summary>
        public delegate void CancelledEventDelegate();

        public event CancelledEventDelegate CancelledEvent;

        /// <summary>
        /// Shared saver used by both report methods.
        /// </summary>
        public AsposeCellsWrapper cells = new AsposeCellsWrapper();

        public ApplianceBusObj()
        {
        }

        /// <summary>
        /// Lists each appliance with its property address and next service date, ordered by that
        /// date and not by property.
        /// </summary>
        public void GenerateServicingReport()
        {
            // Style 103 formats the date as dd/mm/yyyy text, so the sheet holds strings rather
            // than Excel dates.
            string selectStatement = "select [UPRN], Address1, Address2, Town, County, Postcode, [ApplianceID] as [Appliance ID],[FuelType] as [Fuel Type],[Appliance],[ApplianceType] as [Appliance Type],Convert(varchar, [NextServiceDate], 103) as [Next Service Date] from [Surveys - Appliances] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Appliances].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " + PropertyCodeInCriteria + " order by [NextServiceDate]";
            Workbook wb = new Workbook();
            Worksheet sheet = wb.Worksheets[0];
            sheet.Name = "Servicing";
            // Excel header and footer codes: the sheet name in bold 14pt at the left of the
            // header, the print date and time at the left of the footer, and "page of pages" at
            // the right.
            PageSetup setup = sheet.PageSetup;
            setup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
            setup.SetFooter(0, "&\"Arial\"&D-&T");
            setup.SetFooter(2, "&P of &N");

            SQLServer sqlServer = Utilities.CreateSqlServer();
            // Zero-based, so the header row is the third sheet row and the rows above it stay
            // empty.
            int rowIndex = 2;
            try
            {
                if (UpdateProgressEvent != null)
                {
                    // This step comes before ResetProgressEvent, so a listener that resets its bar
                    // on that event discards it.
                    UpdateProgressEvent("Loading Data...", true);
                }
                DataTable temp = sqlServer.GetDataTable(selectStatement);

                if (ResetProgressEvent != null)
                {
                    // One step per data row, matching the UpdateProgressEvent call made after each
                    // row is written.
                    ResetProgressEvent(temp.Rows.Count, 1);
                }

                Style headerStyle = new Style();
                headerStyle.Font.IsBold = true;
                headerStyle.VerticalAlignment = TextAlignmentType.Center;
                headerStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Thin;
                headerStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Thin;
                // Shared by the header loop and the data loop; the data loop resets it to 0 for
                // each row.
                byte colIndex = 0;
                foreach (DataColumn column in temp.Columns)
                {
                    sheet.Cells[rowIndex, colIndex].PutValue(column.ColumnName);
                    sheet.Cells[rowIndex, colIndex].SetStyle(headerStyle);
                    colIndex++;
                }
                // Skips one blank row, so data begins at index 4 (the fifth row).
                rowIndex += 2;
                foreach (DataRow row in temp.Rows)
                {
                    for (colIndex = 0; colIndex < temp.Columns.Count; colIndex++)
                    {
                        // Columns are written in SELECT order, so the header and values line up by
                        // position.
                        sheet.Cells[rowIndex, colIndex].PutValue(row[colIndex]);
                    }
                    rowIndex++;
                    if (UpdateProgressEvent != null)
                    {
                        UpdateProgressEvent("Compiling Report...", true);
                    }
                }
                string strFileName = cells.SaveDocument(wb, format, this.CustomReportName);

                if (this.LaunchAfterExport)
                {
                    Utilities.OpenInProgram(strFileName);
                }
                else
                {
                    MessageBox.Show("Your file has been saved to " + strFileName, "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
            }
            catch (Exception ex)
            {
                // The exception is handled here and not rethrown, so the caller gets no failure
                // signal apart from CancelledEvent.
                Utilities.HandleException("Unable to Generate Document at this time.", ex);
            }
            finally
            {
                // Runs on both success and failure, releasing the connection before listeners are
                // told the work has ended.
                sqlServer.Dispose();
                
                if (CancelledEvent != null)
                {
                    CancelledEvent();
                }
            }
        }

        /// <summary>
        /// Shows, for service visits 2 to 5, the contractor, the appointment and service dates, and
        /// the days between them, followed by an averages row.
        /// </summary>
        public void GeneratePerformanceReport()
        {
            // Per-visit count of rows that have a day difference; used as the divisor for that
            // visit's average.
            int downtimeCount2 = 0;
            int downtimeCount3 = 0;
            int downtimeCount4 = 0;
            int downtimeCount5 = 0;


            // Per-visit sum of day differences over the counted rows.
            int downtime2 = 0;
            int downtime3 = 0;
            int downtime4 = 0;
            int downtime5 = 0;

            // datediff gives service date minus appointment date in days, so a visit serviced
            // earlier than its appointment gives a negative value that lowers the average.
            string selectStatement = "select [UPRN], Address1, Address2, Town, County, Postcode, [ApplianceID] as [Appliance ID],[FuelType] as [Fuel Type],[Appliance],[ApplianceType] as [Appliance Type],[ServicedByCompanyName2] as [Contractor Name (2)],Convert(varchar, [AppointmentDate2], 103) as [Appointment Date (2)], Convert(varchar, [ServiceDate2], 103) as [Service Date (2)], datediff(day, [AppointmentDate2], [ServiceDate2])  as [Difference in Days (2)], [ServicedByCompanyName3] as [Contractor Name (3)],Convert(varchar, [AppointmentDate3], 103) as [Appointment Date (3)], Convert(varchar, [ServiceDate3], 103) as [Service Date (3)], datediff(day, [AppointmentDate3], [ServiceDate3])  as [Difference in Days (3)], [ServicedByCompanyName4] as [Contractor Name (4)],Convert(varchar, [AppointmentDate4], 103) as [Appointment Date (4)], Convert(varchar, [ServiceDate4], 103) as [Service Date (4)], datediff(day, [AppointmentDate4], [ServiceDate4])  as [Difference in Days (4)], [ServicedByCompanyName5] as [Contractor Name (5)],Convert(varchar, [AppointmentDate5], 103) as [Appointment Date (5)], Convert(varchar, [ServiceDate5], 103) as [Service Date (5)], datediff(day, [AppointmentDate5], [ServiceDate5])  as [Difference in Days (5)] from [Surveys - Appliances] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Appliances].[PropertyCode] where [Surveys - Properties].[PropertyCode] in " + PropertyCodeInCriteria + ";";
            
            Workbook wb = new Workbook();
            Worksheet sheet = wb.Worksheets[0];
            sheet.Name = "Servicing";
            PageSetup setup = sheet.PageSetup;
            setup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
            setup.SetFooter(0, "&\"Arial\"&D-&T");
            setup.SetFooter(2, "&P of &N");

            SQLServer sqlServer = Utilities.CreateSqlServer();
            int rowIndex = 2;
            try
            {
                if (UpdateProgressEvent != null)
                {
                    UpdateProgressEvent("Loading Data...", true);
                }
                DataTable temp = sqlServer.GetDataTable(selectStatement);
                if (ResetProgressEvent != null)
                {
                    ResetProgressEvent(temp.Rows.Count, 1);
                }
                Style headerStyle = new Style();
                headerStyle.Font.IsBold = true;
                headerStyle.VerticalAlignment = TextAlignmentType.Center;
                headerStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Thin;
                headerStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Thin;
                byte colIndex = 0;
                foreach (DataColumn column in temp.Columns)
                {
                    sheet.Cells[rowIndex, colIndex].PutValue(column.ColumnName);
                    sheet.Cells[rowIndex, colIndex].SetStyle(headerStyle);
                    colIndex++;
                }
                rowIndex += 2;
                // Despite the name, this style only sets bold; it has no borders and is used to
                // highlight the difference cells.
                Style borderStyle = new Style();
                borderStyle.Font.IsBold = true;
                foreach (DataRow row in temp.Rows)
                {
                    // Rows whose value converts to an empty string are left out of both the count
                    // and the sum, so missing visits do not pull the average toward zero.
                    if (!string.IsNullOrEmpty(ConvertAdapter.ToString(row["Difference in Days (2)"])))
                    {
                        downtimeCount2++; 
                        downtime2 = downtime2 + ConvertAdapter.ToInt32(row["Difference in Days (2)"]);
                    }
                    if (!string.IsNullOrEmpty(ConvertAdapter.ToString(row["Difference in Days (3)"])))
                    {
                        downtimeCount3++;
                        downtime3 = downtime3 + ConvertAdapter.ToInt32(row["Difference in Days (3)"]);
                    }
                    if (!string.IsNullOrEmpty(ConvertAdapter.ToString(row["Difference in Days (4)"])))
                    {
                        downtimeCount4++;
                        downtime4 = downtime4 + ConvertAdapter.ToInt32(row["Difference in Days (4)"]);
                    }
                    if (!string.IsNullOrEmpty(ConvertAdapter.ToString(row["Difference in Days (5)"])))
                    {
                        downtimeCount5++;
                        downtime5 = downtime5 + ConvertAdapter.ToInt32(row["Difference in Days (5)"]);
                    }
                    for (colIndex = 0; colIndex < temp.Columns.Count; colIndex++)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue(row[colIndex]);
                        // Matched by substring, so any column whose name contains "Difference"
                        // gets the bold style.
                        if (temp.Columns[colIndex].ColumnName.Contains("Difference"))
                        {
                            sheet.Cells[rowIndex, colIndex].SetStyle(borderStyle);
                        }
                    }
                    rowIndex++;
                    if (UpdateProgressEvent != null)
                    {
                        UpdateProgressEvent("Compiling Report...", true);
                    }
                }
                // Leaves one blank row between the last data row and the averages row.
                rowIndex++;
                colIndex = 0;
                // Applied to every cell of the averages row, including the label and the columns
                // with no average, so the row has a continuous top and bottom border.
                Style borderStyle1 = new Style();
                borderStyle1.Font.IsBold = true;
                borderStyle1.VerticalAlignment = TextAlignmentType.Center;
                borderStyle1.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Thin;
                borderStyle1.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Thin;


                foreach (DataColumn column in temp.Columns)
                {
                    // The label goes in the first column, which is UPRN here and never a
                    // difference column, so it is never overwritten.
                    if (colIndex == 0)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue("Averages");
                    }
                    // The count check avoids dividing by zero; with no counted rows the cell stays
                    // empty. The division is integer division and truncates: sums of 3, 4 and 6
                    // days give 13 / 3 = 4.
                    if (column.ColumnName == "Difference in Days (2)" && downtimeCount2 > 0)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue(downtime2 / downtimeCount2);
                    }
                    if (column.ColumnName == "Difference in Days (3)" && downtimeCount3 > 0)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue(downtime3 / downtimeCount3);
                    }
                    if (column.ColumnName == "Difference in Days (4)" && downtimeCount4 > 0)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue(downtime4 / downtimeCount4);
                    }
                    if (column.ColumnName == "Difference in Days (5)" && downtimeCount5 > 0)
                    {
                        sheet.Cells[rowIndex, colIndex].PutValue(downtime5 / downtimeCount5);
                    }

                    sheet.Cells[rowIndex, colIndex].SetStyle(borderStyle1);
                    colIndex++;
                }

                // Saved only after the averages row is written; any earlier exception skips saving
                // and goes to the catch block.
                string strFileName = cells.SaveDocument(wb, format, this.CustomReportName);

                if (this.LaunchAfterExport)
                {
                    Utilities.OpenInProgram(strFileName);
                }
                else
                {
                    MessageBox.Show("Your file has been saved to " + strFileName, "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }

            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to Generate Document at this time.", ex);
            }
            finally
            {
                // As in the servicing report, the connection is released and CancelledEvent is
                // raised on every exit path.
                sqlServer.Dispose();
                if (CancelledEvent != null)
                {
                    CancelledEvent();
                }
            }
        }
    }
}

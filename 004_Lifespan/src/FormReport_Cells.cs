/*
 * Connects the report options form to four spreadsheet save formats. Each caption, SaveFormat
 * value and file extension is matched to the others by its position in the three arrays.
 */
using Aspose.Cells;

namespace Lifespan
{
    /// <summary>Options of a spreadsheet report (FormReportOptions with the workbook formats).</summary>
    public class FormReport_Cells : FormReportOptions<SaveFormat>
    {
        /// <summary>
        /// The three arrays are parallel: index 1 pairs "Excel 2007 (.xlsx)" with SaveFormat.Xlsx
        /// and ".xlsx". A new format must go in at the same index in all three arrays.
        /// </summary>
        public FormReport_Cells()
            : base(new[] { "Excel 97-2003 (.xls)", "Excel 2007 (.xlsx)", "Comma separated (.csv)", "Tab delimited (.txt)" },
                   new[] { SaveFormat.Excel97To2003, SaveFormat.Xlsx, SaveFormat.CSV, SaveFormat.TabDelimited },
                   new[] { ".xls", ".xlsx", ".csv", ".txt" }, false)
        {
        }

        public void LoadFormData(string ReportName)
        {
            // Forwards to the base LoadFormData, passing false as the second argument.
            LoadFormData(ReportName, false);
        }
    }
}

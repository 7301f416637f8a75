/*
 * Exports SQL query results to spreadsheet, PDF or text files through Aspose.Cells.
 * GenerateExcelDocument runs the stored query and writes a header row and data onto the first
 * sheet. It saves through SaveDocument, then opens the file or reports the path, raising optional
 * progress events along the way and CancelledEvent at the end. The ExcelTable overloads add a new
 * sheet to a caller's workbook from a query, a table name or flat arrays, and do not save it.
 * Every constructor applies the Aspose license first.
 */
namespace Lifespan.Core {
    using System;
    using System.IO;
    using Lifespan.Business_Objects;
    using Lifespan.Common;
    using System.Windows.Forms;
    using System.Data;
    using Aspose.Cells;

    public class AsposeCellsWrapper {

        /// <summary>
        /// Raised in GenerateExcelDocument's finally block, so it fires after both success and
        /// failure.
        /// </summary>
        public delegate void CancelledEventDelegate();
        public event CancelledEventDelegate CancelledEvent;

        /// <summary>
        /// Raised with the row count as maximum and a step of 1 once the data is loaded.
        /// </summary>
        public delegate void ResetProgressEventDelegate(int maximum, int step);
        public event ResetProgressEventDelegate ResetProgressEvent;

        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
        public event UpdateProgressEventDelegate UpdateProgressEvent;

        /// <summary>
        /// Set only by the seven-argument constructor. After the parameterless one, Sql is null and
        /// GenerateExcelDocument throws.
        /// </summary>
        string Sql, ReportTitle;
        bool ShowsHeaderAndFooter, LaunchAfterExport; 
        SaveFormat format;  
        /// <summary>
        /// Only the path without its extension is used; SaveDocument adds an extension matching the
        /// format.
        /// </summary>
        public string CustomReportName;                     // filename for report - by default random name created in My Documents
        public DataDictionary.LifespanDataSets SurveyModule;
        public bool UseHumanFieldNames;

        /// <summary>
        /// Assigned after the rows are written and before saving, so it holds the workbook even if
        /// the save fails.
        /// </summary>
        public Workbook ExcelDocument;
        // The thread that made the wrapper (a window's) shows the saved-file message: under Mono a dialog on the
        // worker thread pumps the window's X connection beside it, which hangs or crashes the program.
        readonly System.Threading.SynchronizationContext Creator = System.Threading.SynchronizationContext.Current;


        public AsposeCellsWrapper() {
            this.SetLicense();
        }
        /// <summary>
        /// Any license failure is rethrown as a new exception with the original as its inner
        /// exception.
        /// </summary>
        public void SetLicense() {
            Aspose.Cells.License aWordsLic = new Aspose.Cells.License();
            try {
                aWordsLic.SetLicense(Utilities.AsposeLicense);
            }
            catch (System.Exception ex) { 
                throw new System.Exception("Could not find license file for Aspose Cells.", ex);
            }
        }
        /// <summary>
        /// Uses raw column names and the PropertyAddress module for any header lookups.
        /// </summary>
        public AsposeCellsWrapper(string SqlIn, string ReportTitleIn, bool ShowsHeaderAndFooterIn, bool LaunchAfterExportIn, SaveFormat formatIn) : 
            this(SqlIn, 
                 ReportTitleIn, 
                 ShowsHeaderAndFooterIn,
                 LaunchAfterExportIn,
                 formatIn,
                 false,
                 DataDictionary.LifespanDataSets.PropertyAddress) {
        }
        public AsposeCellsWrapper(string SqlIn, string ReportTitleIn, bool ShowsHeaderAndFooterIn, bool LaunchAfterExportIn, SaveFormat formatIn, bool UseHumanFieldNamesIn, DataDictionary.LifespanDataSets SurveyModuleIn) {
            this.SetLicense();
            this.Sql = SqlIn;
            this.ReportTitle = ReportTitleIn;
            this.ShowsHeaderAndFooter = ShowsHeaderAndFooterIn;
            this.LaunchAfterExport = LaunchAfterExportIn;
            this.format = formatIn;
            this.UseHumanFieldNames = UseHumanFieldNamesIn;
            this.SurveyModule = SurveyModuleIn;
        }

        /// <summary>
        /// Sheet names of 30 or more characters are cut to their first 30, so a 42-character title
        /// keeps 30.
        /// </summary>
        public void GenerateExcelDocument() {
            if (string.IsNullOrEmpty(Sql)) throw new Exception("Class must be initialised before attempting to generate document.");
            
            Workbook doc = new Workbook();
            Worksheet ws = doc.Worksheets[0];

            if (ReportTitle.Length >= 30) {
                ws.Name = ReportTitle.Substring(0, 30);
            } else {
                ws.Name = ReportTitle;
            }
                        
            if (ShowsHeaderAndFooter) {
                PageSetup pageSetup = ws.PageSetup;
                // Header code &A prints the sheet name; the footers print the date and time on the
                // left and "page of pages" on the right.
                pageSetup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
                pageSetup.SetFooter(0, "&\"Arial\"&D-&T");
                pageSetup.SetFooter(2, "&P of &N");
            }
            
            // REMEMBER TO WRAP THIS IN A TRY AND THEN FREE MEMORY OR BAD THINGS WILL HAPPEN
            SQLServer sd = Utilities.CreateSqlServer();

            DataDictionary dictionary = new DataDictionary();
            // The column names go on row index 2, leaving two empty rows above them.
            int NewStartRow = 2;

            try {
                if (UpdateProgressEvent != null) UpdateProgressEvent("Loading Data...", true);
                DataTable data = sd.GetDataTable(Sql);
                
                // reset the progress bar to 0, with a maximum of the number of rows
                if (ResetProgressEvent != null) ResetProgressEvent(data.Rows.Count, 1);
                
                // If we choose to, we print field names
                Style headerStyle = new Style();
                headerStyle.Font.IsBold = true;
                headerStyle.VerticalAlignment = TextAlignmentType.Center;
                headerStyle.Borders[BorderType.BottomBorder].LineStyle = CellBorderType.Medium;  
                headerStyle.Borders[BorderType.TopBorder].LineStyle = CellBorderType.Medium;

                int i = 0;
                // With UseHumanFieldNames set, each column name is looked up in the data
                // dictionary for SurveyModule.
                foreach (DataColumn colum in data.Columns) {
                    if (UseHumanFieldNames) {
                        ws.Cells[NewStartRow, i].PutValue(dictionary.GetHumanDescription(SurveyModule, colum.ColumnName));
                    } else {            
                        ws.Cells[NewStartRow, i].PutValue(colum.ColumnName);  
                    }
                    ws.Cells[NewStartRow, i].SetStyle(headerStyle); // make the field names bold         
                    i = i + 1;
                }
                // Data starts at row index 4, which leaves row 3 blank.
                NewStartRow += 2;  // making a space between our headers and values


                // Now lets go through the data
                Style StyleDate = new Style();
                StyleDate.Number = 15; // a neat number that represents d-mmm-yyyy              

                foreach (DataRow row in data.Rows) {
                    // go through the columns
                    for (int k = 0; k < data.Columns.Count; k = k + 1) {
                        // Both branches write the raw value; only DateTime values also get the
                        // date style.
                        if (row[k] is DateTime) {
                            ws.Cells[NewStartRow, k].PutValue(row[k]);
                            ws.Cells[NewStartRow, k].SetStyle(StyleDate);
                        } else {
                            ws.Cells[NewStartRow, k].PutValue(row[k]);
                        }
                    }

                    NewStartRow = NewStartRow + 1;
                    // One step per row, matching the row-count maximum set above.
                    if (UpdateProgressEvent != null) UpdateProgressEvent("Compiling Report...", true);
                }

                ExcelDocument = doc;

                // Save the doc to disk
                string FilePath  = this.SaveDocument(doc, this.format, CustomReportName);
                if (LaunchAfterExport) {
                    // We have just saved the file - there is no reason to launch the exe if the file doesnt exist
                    Utilities.OpenInProgram(FilePath);
                } else{
                    // So they know what's happened
                    System.Threading.SendOrPostCallback saved = state => MessageBox.Show("Your file has been saved to " + FilePath, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    // Send blocks until the dialog is closed on the creating thread. When there
                    // was no context, the dialog runs on the current thread.
                    if (Creator != null) Creator.Send(saved, null); else saved(null);
                }                
            } catch (System.Exception ex) {
                // Every failure, including a save failure, is handled here and not rethrown, so
                // the caller does not see an exception.
                Utilities.HandleException("Unable to Generate Document at this time.", ex);
            } finally {
                // The connection is disposed on both success and failure.
                sd.Dispose();
                // make sure we kill the progressbar
                if (CancelledEvent != null) CancelledEvent();
            }
        }
        /// <summary>
        /// The extension follows the format, and unlisted formats get .xls. Only the first
        /// worksheet is auto-fitted before saving.
        /// </summary>
        public string SaveDocument(Workbook doc, Aspose.Cells.SaveFormat format, string CustomReportName) {
            string extension, filepath;

            try {
                
                switch (format) {
                    case Aspose.Cells.SaveFormat.Excel97To2003: extension = ".xls"; break;
                    case Aspose.Cells.SaveFormat.Xlsx: extension = ".xlsx"; break;                    
                    case Aspose.Cells.SaveFormat.Pdf: extension = ".pdf"; break;
                    case Aspose.Cells.SaveFormat.CSV : extension = ".csv"; break;
                    case Aspose.Cells.SaveFormat.TabDelimited : extension = ".txt"; break;
                    default: extension = ".xls"; break;
                }
                if (CustomReportName != string.Empty && CustomReportName != null) {
                    string CustomReportNameExtension = Path.GetExtension(CustomReportName);
                    // Replaces any extension: C:\Reports\stock.xlsx saved as Pdf becomes
                    // C:\Reports\stock.pdf. A name with no extension just has one appended.
                    string CustomReportNameLeft = CustomReportName.Substring(0, (CustomReportName.Length - CustomReportNameExtension.Length));
                    filepath = CustomReportNameLeft + extension;
                } else {
                    // The file is named with the current tick count in the user's personal folder,
                    // for example 638000000000000000.xls.
                    filepath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), DateTime.Now.Ticks + extension);
                }

                if (UpdateProgressEvent != null) UpdateProgressEvent("Formatting Columns, Please Wait...", true);
                doc.Worksheets[0].AutoFitColumns();

                if (UpdateProgressEvent != null) UpdateProgressEvent("Exporting Report, Please Wait...", true);
                // If the user doesnt have permission to access the folder we throw an exception up the true
                doc.Save(filepath, format);

                return filepath;
            } catch (System.Exception ex) {
                 throw ex;
            }
        }

        /// <summary>
        /// The ignore list holds only an empty name, so every column is written. The row count is
        /// discarded.
        /// </summary>
        public Worksheet ExcelTable(Workbook workbook, string sql, string tabletitle) {
            int rowcount;
            return ExcelTable(workbook, sql, tabletitle, new string[] { "" }, out rowcount, String.Empty);
        }
        public Worksheet ExcelTable(Workbook workbook, string sql, string tabletitle, string headertext) {
            int rowcount;
            return ExcelTable(workbook, sql, tabletitle, new string[] { "" }, out rowcount, headertext);
        }
        /// <summary>
        /// Adds a sheet at the end of the workbook. Without headertext, column names go on row 0
        /// and the first record on row 1. With it, the text goes in A1, the names on row 2 and the
        /// data from row 3. rowcount returns the records read, plus 2 with headertext: 5 records
        /// give 5 or 7.
        /// </summary>
        public Worksheet ExcelTable(Workbook workbook, string sql, string tabletitle, string[] ignore_fields, out int rowcount, string headertext) {
            workbook.Worksheets.Add();
            Worksheet ws = workbook.Worksheets[workbook.Worksheets.Count - 1];
            if (tabletitle.Length >= 30) {
                ws.Name = tabletitle.Substring(0, 30);
            } else {
                ws.Name = tabletitle;
            }
            rowcount = 0;
            int j = 0;

            // Create the sql connection
            SQLServer sd = Utilities.CreateSqlServer();
            try {
                if (!String.IsNullOrEmpty(headertext)) {
                    ws.Cells[0, 0].PutValue(headertext);
                    rowcount = 2;
                }

                Style headerStyle = new Style();
                headerStyle.Font.IsBold = true;

                Style DateStyle = new Style();
                DateStyle.Number = 15;

                // Try and connect to the desired sql database and execute the query.  This is managed through an ADO component
                System.Data.SqlClient.SqlDataReader datareader = sd.GetDataReader(sql);                
                while (datareader.Read()) {
                    j = 0;
                    for (int i = 0; i < datareader.FieldCount; i++) {
                        // j advances before the ignore check, so an ignored column leaves an empty
                        // spreadsheet column instead of shifting later ones left.
                        j = j + 1;                        
                        bool Include = false;
                        for (int x = 0; x < ignore_fields.Length; x++) {
                            if (datareader.GetName(i).ToString() == ignore_fields[x].ToString()) {
                                Include = true;
                            }
                        }
                        if (rowcount < 1 || ((!String.IsNullOrEmpty(headertext)) && rowcount < 3)) {
                            if (!Include) { // Saves time on Gridding names which users dont see or can set valid width
                                // Add the column header to the grid
                                ws.Cells[rowcount, j-1].PutValue(datareader.GetName(i).ToString());
                                ws.Cells[rowcount, j-1].SetStyle(headerStyle);
                            }
                        }
                        
                        // Add the column data to the grid
                        // If it is null we can just leave it out and not even output an empty string as it displays a little bit faster
                        if (Include) continue; // skip
                        // DBNull converts to an empty string, so nulls and empty strings both
                        // leave the cell blank.
                        if (String.IsNullOrEmpty(datareader.GetValue(i).ToString())) continue; // skip

                        // The switch uses the CLR type name. Int16 and Boolean values are stored
                        // as text, DateTime values get the date style, and unlisted types are
                        // written through ToString.
                        switch (datareader.GetFieldType(i).Name) {
                            case "Int16":
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetInt16(i).ToString());
                                break;
                            case "Int32":
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetInt32(i));
                                break;
                            case "Double":
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetDouble(i));
                                break;
                            case "String":
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetString(i).ToString());
                                break;
                            case "DateTime":
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetDateTime(i));
                                ws.Cells[rowcount + 1, j - 1].SetStyle(DateStyle);
                                break;
                            case "Boolean":
                                ws.Cells[rowcount + 1, j - 1].PutValue((datareader.GetBoolean(i) ? "True" : "False"));
                                break;
                            case "Decimal":
                                ws.Cells[rowcount + 1, j - 1].PutValue((object) datareader.GetDecimal(i));
                                break;
                            default:
                                ws.Cells[rowcount + 1, j - 1].PutValue(datareader.GetValue(i).ToString());
                                break;
                        }
                    }
                    rowcount = rowcount + 1;
                }
                datareader.Close();
                ws.AutoFitColumns();
            } catch (System.Exception ex) {
                throw ex;
            } finally {
                // The connection is disposed even when the query fails.
                sd.Dispose();
            }
            return ws;
        }
        /// <summary>
        /// Doubling ] keeps the name as one bracketed identifier: a]b becomes [a]]b]. The where
        /// clause is appended as given, and the sheet is named after the table.
        /// </summary>
        public Worksheet ExcelTable(Workbook workbook, string tablename, string[] ignore_fields, string whereclause, out int rowcount) {
            return this.ExcelTable(workbook, "SELECT * FROM [" + (tablename == null ? null : tablename.Replace("]", "]]")) + "]" + (String.IsNullOrEmpty(whereclause) ? "" : " WHERE " + whereclause), tablename, ignore_fields, out rowcount, "");
        }
        /// <summary>
        /// FieldNames fill bold row 0. FieldValues then fill rows from 1, wrapping every
        /// FieldNames.Length values. FieldNames must not be empty while FieldValues has items,
        /// since y % 0 throws.
        /// </summary>
        public Worksheet ExcelTable(Workbook workbook, string WorkSheetName, string[] FieldNames, object[] FieldValues) {
            Style headerStyle = new Style();
            headerStyle.Font.IsBold = true;

            workbook.Worksheets.Add();
            Worksheet ws = workbook.Worksheets[workbook.Worksheets.Count - 1];
            if (WorkSheetName.Length >= 30) {
                ws.Name = WorkSheetName.Substring(0, 30);
            } else {
                ws.Name = WorkSheetName;
            }

            int j = 0;
            int y = 0;

            // Column Headers
            for (int i = 0; i < FieldNames.Length; i++) {
                ws.Cells[j, y].PutValue(FieldNames[i]);
                ws.Cells[j, y].SetStyle(headerStyle);
                y++;
            }

            y = 0;

            // Results
            for (int g = 0; g < FieldValues.Length; g++) {
                // With 2 names and 5 values, the values go to (1,0), (1,1), (2,0), (2,1) and
                // (3,0), leaving the last row short.
                if (y % FieldNames.Length == 0) {
                    j++;
                    y = 0;
                }
                ws.Cells[j, y].PutValue(FieldValues[g]);
                y++;
            }

            ws.AutoFitColumns();
            return ws;
        }
    }
}

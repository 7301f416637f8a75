/*
 * Reads a delimited file into rows of string fields, checks them against a row schema and logs the
 * results, or loads query results and writes them out as a delimited file. On the import path,
 * ReadFileImportRows fills ImportRows, ValidateImportRows needs ImportRowSchema set first, and
 * ViewLog shows the checked rows. On the export path, ReadDatabaseExportRows fills ExportRows and
 * WriteFileExportRows writes them, quoting values the same way SplitLine reads them. Progress goes
 * out through three events that are raised only when someone has subscribed. The schema helpers
 * send guarded SQL, so an index, foreign key or identity setting is changed only when it is not
 * already in the wanted state.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Base of the generic import/export interfaces: reads a delimited file into DataFileRows,
    /// validates them against the file type's RowSchema, writes database rows back out to a
    /// delimited file, and holds the schema helpers the bulk imports use.
    /// </summary>
    public abstract class InterfaceFile
    {
        public enum FileType
        {
            Import,
            Export
        }

        /// <summary>
        /// maximum is the number of steps ahead, for example the row count, and step is the amount
        /// each UpdateProgress call with PerformAStep true moves on.
        /// </summary>
        public delegate void ResetProgressEventDelegate(int maximum, int step);
        public event ResetProgressEventDelegate ResetProgressEvent;
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);
        public event UpdateProgressEventDelegate UpdateProgressEvent;
        public delegate void CancelledEventDelegate();
        public event CancelledEventDelegate CancelledEvent;

        protected string FilePath;
        protected string FieldSeparator;
        protected bool FirstRowContainsHeaders;
        protected FileType ImportFileType;
        protected string PropertyCodeInCriteria;

        /// <summary>
        /// Holds DataFileRow objects. It is public, and ViewLog hands this same list to the log
        /// viewer, so the validation messages written onto the rows are what the user sees.
        /// </summary>
        public ArrayList ImportRows = new ArrayList();
        protected ArrayList ExportRows = new ArrayList();
        protected RowSchema ImportRowSchema;
        protected StreamWriter myWriter;
        /// <summary>
        /// IsValid is set once any row passes the row-level check. HasWarnings is set by field
        /// errors as well as field warnings.
        /// </summary>
        public bool IsValid;
        public bool HasWarnings;
        /// <summary>When true every field is validated whatever the row's action.</summary>
        protected bool IgnoreActionDuringValidation;

        /// <summary>
        /// Imports and criteria-free exports use this overload, which passes an empty criteria
        /// string.
        /// </summary>
        protected InterfaceFile(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType)
            : this(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, string.Empty)
        {
        }

        protected InterfaceFile(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType, string PropertyCodeInCriteria)
        {
            this.FilePath = FilePath;
            this.FieldSeparator = FieldSeparator;
            this.FirstRowContainsHeaders = FirstRowContainsHeaders;
            this.ImportFileType = ImportFileType;
            this.PropertyCodeInCriteria = PropertyCodeInCriteria;
        }

        #region Progress

        protected void ResetProgress(int maximum, int step)
        {
            // The null check lets the class run with no progress display attached.
            if (ResetProgressEvent != null) ResetProgressEvent(maximum, step);
        }

        protected void UpdateProgress(string ProgressText, bool PerformAStep)
        {
            if (UpdateProgressEvent != null) UpdateProgressEvent(ProgressText, PerformAStep);
        }

        protected void Cancelled()
        {
            if (CancelledEvent != null) CancelledEvent();
        }

        #endregion

        #region File reading and writing

        /// <summary>Reads each non-empty line of the file (after the header line if any) into ImportRows.</summary>
        protected void ReadFileImportRows()
        {
            // Cleared first, so calling this again rereads the file instead of adding to the
            // earlier rows.
            ImportRows.Clear();
            using (StreamReader reader = new StreamReader(FilePath))
            {
                string line;
                bool first = true;
                while ((line = reader.ReadLine()) != null)
                {
                    // Only the first physical line is skipped, whatever it holds; rows the
                    // DataFileRow reports as empty are dropped after splitting.
                    if (first && FirstRowContainsHeaders)
                    {
                        first = false;
                        continue;
                    }
                    first = false;
                    DataFileRow row = new DataFileRow();
                    foreach (string value in SplitLine(line))
                    {
                        DataField field = new DataField();
                        field.Data = value;
                        row.DataFields.Add(field);
                    }
                    if (!row.IsEmpty)
                        ImportRows.Add(row);
                }
            }
        }

        /// <summary>Splits a line on FieldSeparator; a field in double quotes may hold the separator and doubled quotes.</summary>
        private ArrayList SplitLine(string line)
        {
            // Example with separator ",": the line a,"b,""c""",d gives three values: a, then b,"c"
            // (comma kept, doubled quotes made single), then d. A quote opens a quoted section
            // only at the start of a field; a quote met later is kept as text.
            ArrayList values = new ArrayList();
            StringBuilder current = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                char c = line[i];
                if (quoted)
                {
                    if (c == '"' && i + 1 < line.Length && line[i + 1] == '"') { current.Append('"'); i++; }
                    else if (c == '"') quoted = false;
                    else current.Append(c);
                }
                else if (c == '"' && current.Length == 0)
                    quoted = true;
                else if (string.CompareOrdinal(line, i, FieldSeparator, 0, FieldSeparator.Length) == 0)
                {
                    values.Add(current.ToString());
                    current.Length = 0;
                    i += FieldSeparator.Length - 1;
                }
                else
                    current.Append(c);
            }
            // The last field is always added, so an empty line gives one empty value and "a,"
            // gives "a" and an empty value.
            values.Add(current.ToString());
            return values;
        }

        /// <summary>
        /// Checks each row's shape and fields against ImportRowSchema, logging errors and warnings
        /// to ValidationLog.txt. IsValid is set when at least one row can be imported.
        /// </summary>
        protected void ValidateImportRows()
        {
            // The log sits in the application directory and is overwritten on each validation run.
            myWriter = new StreamWriter(Path.Combine(Utilities.GetApplicationDirectory(), "ValidationLog.txt"), false);
            try
            {
                int lineCounter = 1;
                ResetProgress(ImportRows.Count, 1);
                foreach (DataFileRow row in ImportRows)
                {
                    UpdateProgress("Validating " + lineCounter + " / " + ImportRows.Count, true);
                    // The schema must be on the row before validateRow, which checks the row's
                    // shape against it.
                    row.fileSchema = ImportRowSchema;
                    row.validateRow();
                    // A row that fails the row-level check is logged once, and its fields are not
                    // checked.
                    if (!row.IsValid)
                    {
                        myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ": " + row.ErrorMessage.ToString());
                        row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
                    }
                    else
                    {
                        IsValid = true;
                        int i = 0;
                        foreach (DataField f in row.DataFields)
                        {
                            // Fields are paired with schema columns by position, so field i is
                            // checked against column i.
                            f.Schema = (ColumnSchema)row.fileSchema.columnSchemas[i];
                            // A row that deletes needs only its key fields to be right.
                            if (IgnoreActionDuringValidation || row.Action != DataFileRow.DatabaseAction.Delete || f.Schema.Required)
                                f.validate();
                            if (!f.IsValid)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ". Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                // A field error turns the row invalid after it has passed the
                                // row-level check, and also raises HasWarnings so the log has
                                // something to show.
                                row.IsValid = false;
                                HasWarnings = true;
                            }
                            if (f.HasWarnings)
                            {
                                // Warnings use the field's ErrorMessage text too, but they leave
                                // the row importable.
                                myWriter.WriteLine("WARNING - Line " + lineCounter + ". Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("WARNING - Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                HasWarnings = true;
                            }
                            i++;
                        }
                    }
                    lineCounter++;
                }
            }
            finally
            {
                // Closed in finally, so the log is released even when a row or field check throws.
                myWriter.Close();
            }
        }

        /// <summary>Loads the rows of sql into ExportRows.</summary>
        protected void ReadDatabaseExportRows(string sql)
        {
            // The connection is disposed in finally, including when the query fails.
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                DataTable table = server.GetDataTable(sql);
                // Cleared only after the query has returned, so a failing query leaves the earlier
                // ExportRows as they were.
                ExportRows.Clear();
                ResetProgress(table.Rows.Count, 1);
                foreach (DataRow dr in table.Rows)
                {
                    DataFileRow row = new DataFileRow();
                    foreach (object value in dr.ItemArray)
                    {
                        DataField field = new DataField();
                        // Every column value is stored as a string, in the column order of the
                        // query's result.
                        field.Data = ConvertAdapter.ToString(value);
                        row.DataFields.Add(field);
                    }
                    ExportRows.Add(row);
                }
            }
            finally
            {
                server.Dispose();
            }
        }

        /// <summary>Writes ExportRows to FilePath, headed by the schema's column names when asked.</summary>
        protected void WriteFileExportRows()
        {
            using (StreamWriter writer = new StreamWriter(FilePath, false))
            {
                // A header is written only when a schema is set, so an export without one has data
                // lines only.
                if (FirstRowContainsHeaders && ImportRowSchema != null)
                {
                    ArrayList names = new ArrayList();
                    foreach (ColumnSchema cs in ImportRowSchema.columnSchemas)
                        names.Add(cs.Name);
                    writer.WriteLine(JoinLine(names));
                }
                foreach (DataFileRow row in ExportRows)
                {
                    UpdateProgress("Exporting...", true);
                    // Padding example: with a five-column schema and four values in a row, one
                    // empty value is added so each line has five fields.
                    ArrayList values = new ArrayList(row.extractDataIntoStringArray());
                    // Columns the export does not fill (such as the action) are left empty, so the
                    // file lines up with its header and can be imported again.
                    while (ImportRowSchema != null && values.Count < ImportRowSchema.columnSchemas.Count)
                        values.Add(string.Empty);
                    writer.WriteLine(JoinLine(values));
                }
            }
        }

        /// <summary>
        /// Wraps a value in quotes when it holds the separator, a quote or a newline, and doubles
        /// any quotes inside. So say "hi" is written as "say ""hi""", which SplitLine reads back as
        /// the same text.
        /// </summary>
        private string JoinLine(ArrayList values)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < values.Count; i++)
            {
                string v = ConvertAdapter.ToString(values[i]);
                if (v.Contains(FieldSeparator) || v.Contains("\"") || v.Contains("\n"))
                    v = "\"" + v.Replace("\"", "\"\"") + "\"";
                // The separator goes before every value except the first, so n values give n - 1
                // separators and no trailing one.
                if (i > 0) sb.Append(FieldSeparator);
                sb.Append(v);
            }
            return sb.ToString();
        }

        /// <summary>Shows the rows with errors or warnings; OK means go on with the import.</summary>
        protected DialogResult ViewLog()
        {
            // The viewer gets the same row list, with the ValidationMessages that
            // ValidateImportRows appended.
            FormLogViewer viewer = new FormLogViewer();
            viewer.rows = ImportRows;
            return viewer.ShowDialog();
        }

        #endregion

        #region Schema helpers for bulk imports

        /// <summary>
        /// Spaces are removed and hyphens become underscores: table "My Table-2" with index "Code"
        /// gives IX_MyTable_2_Code.
        /// </summary>
        private static string IndexName(string table, string index)
        {
            return "IX_" + table.Replace(" ", string.Empty).Replace("-", "_") + "_" + index;
        }

        /// <summary>
        /// Named foreign table first: primary "A", foreign "B C" gives FK_BC_A.
        /// </summary>
        private static string RelationshipName(string primaryTable, string foreignTable)
        {
            return "FK_" + foreignTable.Replace(" ", string.Empty).Replace("-", "_") + "_" + primaryTable.Replace(" ", string.Empty).Replace("-", "_");
        }

        protected void CreateIndex(string table, string column, SQLServer server)
        {
            // A non-unique index named after the single column it covers.
            CreateIndex(table, column, column, false, server);
        }

        protected void CreateIndex(string table, string index, string column, bool unique, SQLServer server)
        {
            string name = IndexName(table, index);
            // The existence check is limited to this table, so running it again leaves an existing
            // index alone.
            server.Execute("if not exists (select * from sys.indexes where name = '" + name + "' and object_id = object_id('[" + table + "]')) create "
                + (unique ? "unique " : string.Empty) + "index [" + name + "] on [" + table + "] ([" + column + "])");
        }

        protected void DeleteIndex(string table, string index, SQLServer server)
        {
            string name = IndexName(table, index);
            server.Execute("if exists (select * from sys.indexes where name = '" + name + "' and object_id = object_id('[" + table + "]')) drop index [" + name + "] on [" + table + "]");
        }

        /// <summary>Relates foreignTable to primaryTable by PropertyCode.</summary>
        protected void CreateRelationship(string primaryTable, string foreignTable, SQLServer server)
        {
            CreateRelationship(primaryTable, foreignTable, "PropertyCode", server);
        }

        protected void CreateRelationship(string primaryTable, string foreignTable, string column, SQLServer server)
        {
            string name = RelationshipName(primaryTable, foreignTable);
            // With nocheck, existing rows are not checked against the new key, so rows added while
            // the key was dropped do not stop it being added again. The existence check looks at
            // the name only.
            server.Execute("if not exists (select * from sys.foreign_keys where name = '" + name + "') alter table [" + foreignTable + "] with nocheck add constraint [" + name
                + "] foreign key ([" + column + "]) references [" + primaryTable + "] ([" + column + "])");
        }

        protected void DeleteRelationship(string primaryTable, string foreignTable, SQLServer server)
        {
            string name = RelationshipName(primaryTable, foreignTable);
            server.Execute("if exists (select * from sys.foreign_keys where name = '" + name + "') alter table [" + foreignTable + "] drop constraint [" + name + "]");
        }

        /// <summary>Hands numbering of column back to the database, continuing after the highest code.</summary>
        protected void CreateCounter(string table, string column, SQLServer server)
        {
            // Acts only when the column is an identity column. Identity insert is turned off, and
            // a reseed with no value moves the identity up to the highest value present, so the
            // next generated code follows it.
            server.Execute("if columnproperty(object_id('[" + table + "]'), '" + column + "', 'IsIdentity') = 1 begin set identity_insert [" + table + "] off; dbcc checkident ('[" + table + "]', reseed) end");
        }

        /// <summary>Lets the import write its own codes into column.</summary>
        protected void DeleteCounter(string table, string column, SQLServer server)
        {
            // With identity insert on, inserts may supply their own values for the identity
            // column. SQL Server allows only one table per session to have it on at a time.
            server.Execute("if columnproperty(object_id('[" + table + "]'), '" + column + "', 'IsIdentity') = 1 set identity_insert [" + table + "] on");
        }

        /// <summary>The highest value of column in table, 0 when the table is empty.</summary>
        protected int GetMaximum(string table, string column, SQLServer server)
        {
            // isnull turns the null max of an empty table into 0; with codes 3, 7 and 12 the
            // result is 12.
            return ConvertAdapter.ToInt32(server.ExecuteScalar("select isnull(max([" + column + "]), 0) from [" + table + "]"));
        }

        #endregion
    }
}

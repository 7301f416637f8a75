/*
 * Runs the maintenance jobs that a progress window can be opened for, on the window's own worker
 * thread. RunOperationThread opens a connection and passes it to RunOperation, which chooses one
 * job by the window's operation. On success it shows the job's summary text and closes the window;
 * any exception instead shows an error and closes it with Cancel. Each job calls ResetProgress
 * with its row count and then steps the bar once per row. The boiler update is the only job here
 * that wraps its writes in its own transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The jobs the progress window runs for itself: the Tools > Progress Updating jobs, the RdSAP
    /// 2005 boiler database update and the RdSAP 9.82 conversion.
    /// </summary>
    public partial class PropertyAssetsProgressBar
    {
        /// <summary>
        /// Section names in the downloaded file that start with this text are boiler tables: their
        /// rows are loaded, and the tables with the same names are emptied first. All other
        /// sections are skipped.
        /// </summary>
        private const string BoilerTablePrefix = "983 RdSAP2005-SAP - Boiler Efficiency";

        private void RunOperationThread()
        {
            try
            {
                string done;
                using (SQLServer server = Utilities.CreateSqlServer())
                {
                    // The connection is disposed as soon as the job returns, before the result is
                    // shown.
                    done = RunOperation(server);
                }
                // This is posted to the UI thread because the code runs on the worker. Cancelled
                // is posted after it, so the summary message is queued before the window closes
                // with OK.
                BeginInvoke(new Action(() => MessageBox.Show(this, done, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)));
                Cancelled();
            }
            catch (Exception ex)
            {
                BeginInvoke(new Action(() =>
                {
                    // Exceptions from any job end here, including an invalid download or a failed
                    // boiler transaction; the window closes with Cancel.
                    Utilities.HandleException("Unable to complete the job \"" + operation + "\".", ex, this);
                    DialogResult = DialogResult.Cancel;
                    Close();
                }));
            }
        }

        /// <summary>Runs the window's operation against server; returns what was done, to be shown.</summary>
        internal string RunOperation(SQLServer server)
        {
            // ProgressBarOnly, or any value not listed, falls through to an empty result.
            switch (operation)
            {
                case OperationType.RescheduleOutstandingWorks:
                    return RescheduleOutstandingWorks(server);
                case OperationType.RescheduleDecentHomesAssessments:
                    return RescheduleDecentHomesComponents(server);
                case OperationType.ArchiveDecentHomesAssessments:
                    return ArchiveDecentHomesAssessments(server);
                case OperationType.UpdateBoilerDatabase:
                    return UpdateBoilerDatabase(server);
                case OperationType.ConvertRdSAP982Data:
                    return ConvertRdSAP982Data(server);
            }
            return "";
        }

        /// <summary>
        /// Planned maintenance works not completed whose action year has passed move to this year;
        /// the surveyor's original year stays in OriginalActionYear.
        /// </summary>
        private string RescheduleOutstandingWorks(SQLServer server)
        {
            SqlParameter year = new SqlParameter("@year", DateTime.Now.Year);
            // Uncompleted means Completed is 0 or NULL. Only works planned for a year before the
            // current year are picked, so works already due this year or later are left alone.
            DataTable works = server.GetDataTable("select [MaintenanceDataCode] from [Surveys - Maintenance - Data] where ([Completed] = 0 or [Completed] is null) and [ActionYear] < @year", year);
            ResetProgress(works.Rows.Count, 1);
            for (int i = 0; i < works.Rows.Count; i++)
            {
                UpdateProgress("Rescheduling outstanding work " + (i + 1) + " / " + works.Rows.Count, true);
                // Each work is updated on its own by its code, so the bar advances once per work.
                server.Execute("update [Surveys - Maintenance - Data] set [ActionYear] = @year where [MaintenanceDataCode] = @code",
                    new SqlParameter("@year", DateTime.Now.Year), new SqlParameter("@code", works.Rows[i]["MaintenanceDataCode"]));
            }
            return works.Rows.Count + " outstanding works have been rescheduled to " + DateTime.Now.Year + ".";
        }

        /// <summary>
        /// Ages the state-of-repair components of each Decent Homes assessment by the years passed
        /// since it was last rescheduled (or surveyed); a component past its lifetime becomes "Old".
        /// The assessment is then recalculated and stamped with its RescheduleDate.
        /// </summary>
        private string RescheduleDecentHomesComponents(SQLServer server)
        {
            DecentHomesDao dao = new DecentHomesDao();
            DecentHomesBusObj busObj = new DecentHomesBusObj();
            DataTable assessments = server.GetDataTable("select [PropertyCode] from [Surveys - Decent Homes 2]");
            ResetProgress(assessments.Rows.Count, 1);
            int count = 0;
            for (int i = 0; i < assessments.Rows.Count; i++)
            {
                UpdateProgress("Rescheduling Decent Homes components " + (i + 1) + " / " + assessments.Rows.Count, true);
                DecentHomes dh = dao.SelectDecentHomes(ConvertAdapter.ToInt32(assessments.Rows[i]["PropertyCode"]), server);
                // Ageing counts from the last reschedule and falls back to the survey date; with
                // neither, years is 0 and the assessment is skipped.
                DateTime? from = dh.RescheduleDate ?? dh.SurveyDate;
                int years = from.HasValue ? DateTime.Now.Year - from.Value.Year : 0;
                // Skipped assessments are not recalculated, saved or counted. Because
                // RescheduleDate then holds this year, a second run in the same year ages nothing.
                if (years <= 0) continue;
                // Components 1 to 11 are DH2Key1..DH2Key11 and 12 to 14 are DH2Other1..DH2Other3.
                // For example, n = 13 gives item DH2Other2 and age field DH2OtherAge2.
                for (int n = 1; n <= 14; n++)
                {
                    string item = n <= 11 ? "DH2Key" + n : "DH2Other" + (n - 11);
                    string ageField = n <= 11 ? "DH2KeyAge" + n : "DH2OtherAge" + (n - 11);
                    int age;
                    // Ages are read by reflection as string fields of DecentHomes. An age that is
                    // not a whole number, such as "Old" or an empty value, is left as it is.
                    if (!int.TryParse((string)typeof(DecentHomes).GetField(ageField).GetValue(dh), out age)) continue;
                    int lifetime = dao.GetDecentHomesLifetime(dh.DwellingType, item, server);
                    // With a negative lifetime the age is never marked Old. Example: age 20 after
                    // 3 years gives 23; with lifetime 22 that is past it and becomes "Old", while
                    // with lifetime 25 it is saved as "23".
                    typeof(DecentHomes).GetField(ageField).SetValue(dh, lifetime >= 0 && age + years > lifetime ? "Old" : (age + years).ToString());
                }
                // The stamp is set before the calculation and the save, so the saved row records
                // this run and the next run counts years from now.
                dh.RescheduleDate = DateTime.Now;
                busObj.CalculateDecentHomes(dh, server, false);
                dao.UpdateDecentHomes(dh, server);
                count++;
            }
            return "The components of " + count + " Decent Homes assessments have been rescheduled.";
        }

        /// <summary>
        /// Stamps each current Decent Homes assessment with today's ArchiveDate and keeps that copy
        /// in [Surveys - Decent Homes 2 - History], one row per property.
        /// </summary>
        private string ArchiveDecentHomesAssessments(SQLServer server)
        {
            DecentHomesDao dao = new DecentHomesDao();
            DecentHomesDao historyDao = new DecentHomesDao(DecentHomesDao.DecentHomesTable.DecentHomesHistory);
            DataTable assessments = server.GetDataTable("select [PropertyCode] from [Surveys - Decent Homes 2]");
            ResetProgress(assessments.Rows.Count, 1);
            for (int i = 0; i < assessments.Rows.Count; i++)
            {
                UpdateProgress("Archiving Decent Homes assessment " + (i + 1) + " / " + assessments.Rows.Count, true);
                DecentHomes dh = dao.SelectDecentHomes(ConvertAdapter.ToInt32(assessments.Rows[i]["PropertyCode"]), server);
                // The stamp is saved to the current assessment as well as to the history copy.
                dh.ArchiveDate = DateTime.Now;
                dao.UpdateDecentHomes(dh, server);
                // The history table keeps one row per property: the first archive creates it, and
                // later archives overwrite it with the newest copy.
                if (historyDao.SelectDecentHomes(dh.PropertyCode, server) == null)
                    historyDao.CreateDecentHomes(dh, server);
                else
                    historyDao.UpdateDecentHomes(dh, server);
            }
            return assessments.Rows.Count + " Decent Homes assessments have been archived.";
        }

        /// <summary>
        /// Downloads the product database from the Lifespan SAP Web Site and replaces the RdSAP 2005
        /// boiler efficiency tables with its rows, then records its version.
        /// </summary>
        private string UpdateBoilerDatabase(SQLServer server)
        {
            UpdateProgress("Downloading the boiler database from the Lifespan SAP Web Site", false);
            string data;
            using (WebClient client = new WebClient())
            {
                client.Encoding = Encoding.UTF8;
                // The address comes from the application settings. The whole file is read into
                // memory before any table is touched.
                data = client.DownloadString(Lifespan.Properties.Settings.Default.Lifespan_SAPWebSite_ProductDatabase);
            }

            string version = null;
            // This stays as today if the file has no Date setting.
            DateTime date = DateTime.Today;
            string table = null;
            string[] header = null;
            List<KeyValuePair<string[], string[]>> rows = new List<KeyValuePair<string[], string[]>>();
            List<string> tables = new List<string>();
            // The text is parsed line by line after carriage returns are dropped. A '#' line is a
            // comment, '[name]' opens a section and a blank line closes it. Lines outside any
            // section are tab-separated settings. In a boiler section the first line names the
            // columns and each later line is one row.
            foreach (string line in data.Replace("\r", "").Split('\n'))
            {
                if (line.StartsWith("#")) continue;
                if (line.StartsWith("["))
                {
                    // header is reset so that the new section's first line becomes its column
                    // list.
                    table = line.Trim('[', ']');
                    header = null;
                    if (table.StartsWith(BoilerTablePrefix)) tables.Add(table);
                }
                else if (line == "")
                {
                    table = null;
                }
                else if (table == null)
                {
                    string[] pair = line.Split('\t');
                    if (pair[0] == "Version") version = pair[1];
                    // The date must be in yyyy-MM-dd form; any other form makes ParseExact throw,
                    // which ends the job before anything is written.
                    if (pair[0] == "Date") date = DateTime.ParseExact(pair[1], "yyyy-MM-dd", CultureInfo.InvariantCulture);
                }
                else if (!table.StartsWith(BoilerTablePrefix))
                {
                    continue;
                }
                else if (header == null)
                {
                    // The table name is put first so each row carries its own target. For example,
                    // section X with the line "A<tab>B" gives {X, A, B}.
                    header = (table + "\t" + line).Split('\t');
                }
                else
                {
                    // Rows of one section share its header array, and rows are kept in file order
                    // across sections.
                    rows.Add(new KeyValuePair<string[], string[]>(header, line.Split('\t')));
                }
            }
            // This check comes before any delete, so a download with no version or no boiler
            // section leaves the existing tables as they are.
            if (version == null || tables.Count == 0) throw new InvalidDataException("The Lifespan SAP Web Site sent no boiler database.");

            ResetProgress(rows.Count, 1);
            // The deletes, the inserts and the version record form one transaction. A failing row
            // therefore also rolls back the emptied tables, and the error reaches
            // RunOperationThread.
            server.BeginTransaction();
            try
            {
                foreach (string name in tables)
                {
                    // Every boiler table named in the file is emptied, even one whose section has
                    // no rows.
                    server.Execute("delete from [" + name + "]");
                }
                int n = 0;
                foreach (KeyValuePair<string[], string[]> row in rows)
                {
                    UpdateProgress("Loading boiler " + (++n) + " / " + rows.Count, true);
                    InsertRow(server, row.Key, row.Value);
                }
                // The information table is emptied first so it holds only the version and date of
                // this download.
                server.Execute("delete from [983 RdSAP2005-SAP - Boiler Database Information]");
                server.Execute("insert into [983 RdSAP2005-SAP - Boiler Database Information] ([BoilerDatabaseVersion], [BoilerDatabaseDate]) values (@version, @date)",
                    new SqlParameter("@version", version), new SqlParameter("@date", date));
                server.CommitTransaction();
            }
            catch
            {
                server.RollbackTransaction();
                throw;
            }
            return "The boiler database has been updated to revision " + version + " (" + date.ToShortDateString() + "): " + rows.Count + " boilers.";
        }

        /// <summary>One row of the product database: the table, then its column names, then the values.</summary>
        private static void InsertRow(SQLServer server, string[] header, string[] values)
        {
            List<string> names = new List<string>();
            List<SqlParameter> parameters = new List<SqlParameter>();
            // header[0] is the table, so header column i pairs with value i - 1, and the loop
            // stops at the shorter of the two. Example: header {X, A, B} with values {1, 2, 3}
            // inserts 1 into A as @p0 and 2 into B as @p1, and drops 3.
            for (int i = 1; i < header.Length && i - 1 < values.Length; i++)
            {
                // Column names are bracketed with any ']' doubled, so a name that contains one
                // stays a single identifier.
                names.Add("[" + header[i].Replace("]", "]]") + "]");
                parameters.Add(new SqlParameter("@p" + (i - 1), values[i - 1]));
            }
            List<string> placeholders = parameters.ConvertAll(p => p.ParameterName);
            // Values are sent as string parameters, so any conversion to the column types is left
            // to SQL Server.
            server.Execute("insert into [" + header[0] + "] (" + string.Join(", ", names) + ") values (" + string.Join(", ", placeholders) + ")", parameters.ToArray());
        }

        /// <summary>
        /// Copies each RdSAP 9.82 survey ([Surveys - Energy Survey - Data Reduced]) of a property
        /// with no RdSAP 9.83 survey into the 9.83 table; a survey whose boiler comes from the
        /// boiler database takes the version of the boiler database now in use.
        /// </summary>
        private string ConvertRdSAP982Data(SQLServer server)
        {
            // Only 9.82 surveys whose property has no 9.83 survey yet are picked, so the job can
            // run again without copying a property twice. The null test in the subquery matters:
            // NOT IN against a list that holds NULL matches no row.
            DataTable surveys = server.GetDataTable("select [PropertyCode] from [Surveys - Energy Survey - Data Reduced] where [PropertyCode] not in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] is not null)");
            List<string> names = new List<string>();
            // The 1 = 0 query returns the 9.83 table's columns but no rows. Only those columns are
            // copied, and each one must exist under the same name in the 9.82 table or the insert
            // fails.
            foreach (DataColumn column in server.GetDataTable("select * from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where 1 = 0").Columns)
            {
                names.Add("[" + column.ColumnName + "]");
            }
            string columns = string.Join(", ", names);
            // This is read once, before the loop, so every converted survey gets the same version
            // and date.
            DataRow boilerDatabase = server.GetDataRow("select [BoilerDatabaseVersion], [BoilerDatabaseDate] from [983 RdSAP2005-SAP - Boiler Database Information]");
            ResetProgress(surveys.Rows.Count, 1);
            for (int i = 0; i < surveys.Rows.Count; i++)
            {
                UpdateProgress("Converting RdSAP survey " + (i + 1) + " / " + surveys.Rows.Count, true);
                // All 9.82 rows of the property are copied. The update that follows sets the
                // boiler version only where BoilerSelect starts with 'Boiler Efficiency Database'.
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] (" + columns + ") select " + columns + " from [Surveys - Energy Survey - Data Reduced] where [PropertyCode] = @code",
                    new SqlParameter("@code", surveys.Rows[i]["PropertyCode"]));
                server.Execute("update [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] set [BoilerDatabaseVersion] = @version, [BoilerDatabaseDate] = @date where [PropertyCode] = @code and [BoilerSelect] like 'Boiler Efficiency Database%'",
                    new SqlParameter("@version", boilerDatabase["BoilerDatabaseVersion"]), new SqlParameter("@date", boilerDatabase["BoilerDatabaseDate"]),
                    new SqlParameter("@code", surveys.Rows[i]["PropertyCode"]));
            }
            return surveys.Rows.Count + " RdSAP surveys have been converted to RdSAP 2005 (9.83).";
        }
    }
}

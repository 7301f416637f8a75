/*
 * Builds local SQL CE export files from SQL Server data and copies them to a mobile device over
 * ActiveSync. CopySDFDatabasesToDevice checks that surveys.sdf and lsEPC.sdf exist in LocalPath
 * and compares their combined size with free space on the device or its storage card. It then
 * sends surveys first and lsEPC second. The three Copy...FromSQLToSDF methods each create one
 * table in a file under LocalPath and, when CopyData is true, fill it with rows filtered by
 * SelectionCriteria. Photo bytes are read from SystemSettings.PhotoPath only when
 * ExportPhotographFiles is set.
 */
using System;
using System.Data;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using Aspose.Words;
using Lifespan.Common;
using Lifespan.Core;
using dotnetCHARTING.WinForms;

namespace Lifespan.Data_Access_Objects
{
    // Formally LifesurveyDAO, this class is now used by the Database Initialisation routine to Export SDF lifesurvey local databases for surveys and lsEPC and
    // send them to mobile devices.
    public partial class LifesurveyDataProvider
    {
        #region Export Task
        #region SDF Databases
        // Copy SDF database from Local drive to a Device
        public void CopySDFDatabasesToDevice()
        {
            // Progress is reset to a single step before the file check, so a missing-file return
            // still leaves the progress state reset.
            ResetProgress(1, 1);

            // Missing files end the export with a message box and a plain return rather than an
            // exception, so a caller sees no failure.
            if (!this.SdfFilesPresent())
            {
                MessageBox.Show("SDF Databases (surveys and lsEPC if exporting RdSAP2005) must be present in the local export location " +
                    "before attempting to export:" + Environment.NewLine + this.LocalPath,
                    "Files not found", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Declared outside the try so the catch can name the file being copied; it stays empty
            // if the failure comes before the first copy, such as in the size check.
            string dbName = string.Empty;

            try
            {
                // Create an ActiveSync object to use
                ActiveSync async = new ActiveSync();

                // Is there enough space available on the the device to fit the database?
                long dbSize = this.GetTotalSDFDatabasesSize() / 1000000; // Convert to MBytes

                // Sizes are in decimal megabytes by integer division, so 2,500,000 bytes reads as
                // 2 MB; both sides of the comparison below are truncated the same way.
                int availableSpace;
                string deviceName;
                // A device path containing "Storage Card" checks the card's free memory; any other
                // path checks main device memory. deviceName is used only in the warning text.
                if (this.DevicePath.Contains("Storage Card"))
                {
                    availableSpace = async.StorageCardRemainingMemory() / 1000000;
                    deviceName = "Mobile Device (External Storage Card)";
                }
                else
                {
                    availableSpace = async.DeviceRemainingMemory() / 1000000;
                    deviceName = "Mobile Device";
                }

                // Too little space is only a warning: OK carries on with the copy, and Cancel
                // returns with nothing copied and no exception.
                if (dbSize > availableSpace)
                {
                    if (MessageBox.Show("Total size of Export Databases (" + dbSize + " MB) is greater than the Remaining Space (" + availableSpace +
                        " MB) " + Environment.NewLine + "on the " + deviceName + ".  Click OK to continue copying databases.",
                        "Not Enough Space to Copy Databases", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.Cancel)
                        return;
                }

                // Make sure that the path to copy to actually exists - it should!!
                try
                {
                    // Any error from creating the target folder is ignored, so copying proceeds
                    // whether or not this call succeeded.
                    async.CreateDirectory(this.DevicePath);
                }
                catch { } // Doesn't matter

                // Now copy the databases across
                dbName = "surveys";
                // dbName is set before each step so the catch message names the file that was in
                // progress; surveys is sent first, and a failure there means lsEPC is never
                // attempted.
                this.UpdateOverallProgress("Copying " + dbName + ".sdf", true);
                this.SendDatabaseToDevice(dbName);

                // The second database is always sent after the first one succeeds.
                dbName = "lsEPC";
                this.UpdateOverallProgress("Copying " + dbName + ".sdf", true);

                this.SendDatabaseToDevice(dbName);
            }
            catch (Exception ex)
            {
                // Rewraps with both paths in the message and keeps the original exception as the
                // inner exception.
                throw new Exception("Failed whilst attempting to copy " + dbName + ".sdf from local location \"" + this.LocalPath + "\" to device location \"" + this.DevicePath + "\"", ex);
            }
        }

        /// <summary>
        /// Returns the combined length in bytes of surveys.sdf and lsEPC.sdf; the caller converts
        /// the total to megabytes.
        /// </summary>
        private long GetTotalSDFDatabasesSize()
        {
            try
            {
                long databaseSize = 0;

                FileInfo fi;
                // FileInfo.Length throws if the file is absent, and the catch below turns that
                // into a message naming LocalPath.
                fi = new FileInfo(System.IO.Path.Combine(this.LocalPath, "surveys.sdf"));
                databaseSize += fi.Length;

                fi = new FileInfo(System.IO.Path.Combine(this.LocalPath, "lsEPC.sdf"));
                databaseSize += fi.Length;

                return databaseSize;
            }
            catch (Exception ex)
            {
                throw new Exception("Failed whilst attempting to get total size of databases to be exported, \""+this.LocalPath + "\".", ex);
            }
        }
        #endregion

        #region Surveys.sdf / Surveyor Healthcheck

        #region Asbestos
        /// <summary>
        /// Copy Asbestos data from Source (SQL Server) to Destination (SQL CE sdf)
        /// </summary>
        /// <param name="CopyData">Indicate whether to copy over data</param>
        private void CopyAsbestosFromSQLToSDF(bool CopyData)
        {
            // The SQL CE wrapper opens surveys.sdf in LocalPath and is disposed in the finally
            // block whatever the outcome.
            SQLServer sqlServer = Utilities.CreateSqlServer();
            SQLCeServer cfSql = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));

            // The column list carries no FROM clause, so the same text can be reused with extra
            // columns appended before fromWhere.
            string Source = "SELECT [Surveys - Properties].PropertyCode, ";
            Source += "[Surveys - Asbestos - Header].AsbestosSummaryCode, ";
            Source += "[Surveys - Asbestos - Header].AsbestosHeaderCode, ";
            Source += "[Surveys - Asbestos - Header].SampleNumber, ";
            Source += "[Surveys - Asbestos - Header].SampleID, ";
            Source += "[Surveys - Asbestos - Header].SurveyType, ";
            Source += "[Surveys - Asbestos - Header].SampleType, ";
            Source += "[Surveys - Asbestos - Header].SampleResults, ";
            Source += "[Surveys - Asbestos - Header].Active, ";
            Source += "[Surveys - Asbestos - Header].Location1, ";
            Source += "[Surveys - Asbestos - Header].Location2, ";
            Source += "[Surveys - Asbestos - Header].ElementType, ";
            Source += "[Surveys - Asbestos - Header].ActionRequired, ";
            Source += "[Surveys - Asbestos - Header].AssessmentDate, ";
            Source += "[Surveys - Asbestos - Header].ConsultantName, ";
            Source += "[Surveys - Asbestos - Header].SurveyorName, ";
            Source += "[Surveys - Asbestos - Header].ActionTaken, ";
            Source += "[Surveys - Asbestos - Header].LastReviewDate, ";
            Source += "[Surveys - Asbestos - Header].NextReviewDate, ";
            Source += "[Surveys - Asbestos - Header].MAdescription1, ";
            Source += "[Surveys - Asbestos - Header].MAdescription2, ";
            Source += "[Surveys - Asbestos - Header].MAdescription3, ";
            Source += "[Surveys - Asbestos - Header].MAdescription4, ";
            Source += "[Surveys - Asbestos - Header].MAscore1, ";
            Source += "[Surveys - Asbestos - Header].MAscore2, ";
            Source += "[Surveys - Asbestos - Header].MAscore3, ";
            Source += "[Surveys - Asbestos - Header].MAscore4, ";
            Source += "[Surveys - Asbestos - Header].PAdescription1, ";
            Source += "[Surveys - Asbestos - Header].PAdescription2, ";
            Source += "[Surveys - Asbestos - Header].PAdescription3, ";
            Source += "[Surveys - Asbestos - Header].PAdescription4, ";
            Source += "[Surveys - Asbestos - Header].PAdescription5, ";
            Source += "[Surveys - Asbestos - Header].PAdescription6, ";
            Source += "[Surveys - Asbestos - Header].PAdescription7, ";
            Source += "[Surveys - Asbestos - Header].PAdescription8, ";
            Source += "[Surveys - Asbestos - Header].PAdescription9, ";
            Source += "[Surveys - Asbestos - Header].PAscore1, ";
            Source += "[Surveys - Asbestos - Header].PAscore2, ";
            Source += "[Surveys - Asbestos - Header].PAscore3, ";
            Source += "[Surveys - Asbestos - Header].PAscore4, ";
            Source += "[Surveys - Asbestos - Header].PAscore5, ";
            Source += "[Surveys - Asbestos - Header].PAscore6, ";
            Source += "[Surveys - Asbestos - Header].PAscore7, ";
            Source += "[Surveys - Asbestos - Header].PAscore8, ";
            Source += "[Surveys - Asbestos - Header].PAscore9, ";
            Source += "[Surveys - Asbestos - Header].PASubTotal2, ";
            Source += "[Surveys - Asbestos - Header].PASubTotal3, ";
            Source += "[Surveys - Asbestos - Header].PASubTotal4, ";
            Source += "[Surveys - Asbestos - Header].MATotal, ";
            Source += "[Surveys - Asbestos - Header].PATotal, ";
            Source += "[Surveys - Asbestos - Header].RATotal, ";
            Source += "[Surveys - Asbestos - Header].RAFactor, ";
            Source += "[Surveys - Asbestos - Header].LicencedWork, ";
            Source += "[Surveys - Asbestos - Header].LicencedWorkCostFactor, ";
            Source += "[Surveys - Asbestos - Header].UOM, ";
            Source += "[Surveys - Asbestos - Header].Quantity, ";
            Source += "[Surveys - Asbestos - Header].UnitCostEstimatedMinimum, ";
            Source += "[Surveys - Asbestos - Header].UnitCostEstimatedMaximum, ";
            Source += "[Surveys - Asbestos - Header].TotalCostEstimatedMinimum, ";
            Source += "[Surveys - Asbestos - Header].TotalCostEstimatedMaximum, ";
            Source += "[Surveys - Asbestos - Header].PhotographFilename, ";
            Source += "[Surveys - Asbestos - Header].PhotographPortrait, ";
            Source += "[Surveys - Asbestos - Header].DrawingFilename, ";
            Source += "[Surveys - Asbestos - Header].Comments, ";
            Source += "[Surveys - Asbestos - Header].Updated, ";
            Source += "[Surveys - Asbestos - Header].SortOrder ";

            // SelectionCriteria is appended straight after WHERE, so it must be a SQL condition
            // over these joined tables; only properties with at least one asbestos header row are
            // returned.
            string fromWhere = "FROM [Surveys - Properties] ";
            fromWhere += "INNER JOIN [Surveys - Asbestos - Header] ON [Surveys - Properties].PropertyCode = [Surveys - Asbestos - Header].PropertyCode ";
            fromWhere += "WHERE " + this.SelectionCriteria;
            try
            {
                // The local table's columns are taken from the shape of this query's result.
                UpdateProgress("lsSurveysAsbestos: Creating Schema", true);
                // Create and populate the schema
                CopyTableStructureFromSQLToSDF(Source + fromWhere, "lsSurveysAsbestos", "surveys");

                // add the columns not accounted for in SQLServer
                string strDDL = "alter table [lsSurveysAsbestos] add [PhotographPathname] nvarchar(500), [PhotoFile] image";
                // The two extra columns exist only in the local table: a pathname and the photo
                // bytes.
                cfSql.Execute(strDDL);
                
                // Insert the data into the new tables
                UpdateProgress("lsSurveysAsbestos: Inserting Data", true);
                // With CopyData false the table exists with its full schema but holds no rows.
                if (!CopyData) return;

                // Copy Source data into .sdf
                CopyTableDataFromSQLToSDF(Source + ",'' as PhotographPathname, NULL as PhotoFile " + fromWhere, "lsSurveysAsbestos", "surveys");

                // Copy Photos
                string sql;
                // A second query fetches only rows with a non-empty PhotographFilename, and each
                // one updates its local row by AsbestosHeaderCode.
                DataTable dt = sqlServer.GetDataTable(Source + fromWhere + " and len([PhotographFilename]) > 0");
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow dr = dt.Rows[i];
                    sql = "update [lsSurveysAsbestos] set [PhotoFile] = @PhotoFile where [AsbestosHeaderCode] = @AsbestosHeaderCode";
                    // Now read the photo file into the destination parameter
                    byte[] photo = new byte[] { };
                    // photo starts as an empty array, so when export is off, the file is missing
                    // or reading fails, PhotoFile is set to zero bytes rather than left NULL.
                    if (this.ExportPhotographFiles)
                        try
                        {
                            if (File.Exists(Path.Combine(SystemSettings.PhotoPath, dr["PhotographFilename"].ToString())))
                                photo = Utilities.ReadFileBytes(Path.Combine(SystemSettings.PhotoPath, dr["PhotographFilename"].ToString()));
                        }
                        catch { }
                    // The photo and key go in as parameters, so the binary data is not embedded in
                    // the SQL text.
                    System.Data.SqlServerCe.SqlCeCommand command = new System.Data.SqlServerCe.SqlCeCommand(sql);
                    command.Parameters.Add("@PhotoFile", photo);
                    command.Parameters.Add("@AsbestosHeaderCode", dr["AsbestosHeaderCode"]);
                    cfSql.Execute(command);
                }
                // Function Ends
            }
            catch (Exception ex)
            {
               // Rethrows with the original message text only; the original exception is not
               // attached as an inner exception.
               throw new Exception("Unable to Export Asbestos to SDF surveys database:  " + ex.Message);
            }
            finally
            {
                cfSql.Dispose();
            }
        }
        #endregion
        
        #region Photographs (Previously called Images but never used)
        /// <summary>
        /// Copy Photographs data from Source (SQL Server) to Destination (SQL CE sdf)
        /// </summary>
        /// <param name="CopyData">Indicate whether to copy over data</param>
        private void CopyPhotographsFromSQLToSDF(bool CopyData)
        {
            // Writes to the same surveys.sdf as the asbestos export, into a separate
            // lsSurveysPhotos table.
            SQLServer sqlServer = Utilities.CreateSqlServer();
            SQLCeServer cfSql = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys.sdf"));

            string sql;

            sql = "select [Surveys - Photographs].[PropertyCode], ";
            sql += "[Description], ";
            sql += "[FileName], ";
            // PathName is filled with a fixed text for every row instead of a stored value.
            sql += "'Not Applicable' as PathName, ";
            sql += "[Portrait], ";
            sql += "[SpecialistCode], ";
            sql += "[Surveys - Photographs].[Updated], ";
            sql += "[Surveys - Photographs].[SurveyorName], ";
            sql += "[Surveys - Photographs].[SurveyDate] ";
            sql += "from [Surveys - Photographs] ";
            sql += "inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Photographs].[PropertyCode] ";
            sql += "where " + this.SelectionCriteria;
            sql += "order by [Surveys - Photographs].[PropertyCode]";

            // Unlike the asbestos table, this schema is written out in full rather than copied
            // from the query.
            string createSQL = "create table [lsSurveysPhotos] ([PropertyCode] int, [Description] nvarchar(255), [FileName] nvarchar(255), [PhotoFile] image, [PathName] nvarchar(255), [Portrait] bit, [SpecialistCode] int, [Updated] bit, [SurveyorName] nvarchar(40), [SurveyDate] datetime )";

            // Create schema
            try
            {
                UpdateProgress("lsSurveysPhotos: Creating Schema", true);
                cfSql.Execute(createSQL);


                // Insert the data into the new tables
                UpdateProgress("lsSurveysPhotos: Inserting Data", true);
                // When CopyData is false the photo table is created empty, as with the asbestos
                // export.
                if (!CopyData) return;

                string insertSQL;
                DataTable dt = sqlServer.GetDataTable(sql);
                insertSQL = "insert into [lsSurveysPhotos] ([PropertyCode], [Description], [FileName], [PhotoFile], [PathName], [Portrait], [SpecialistCode], [Updated], [SurveyorName], [SurveyDate] ) ";
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow dr = dt.Rows[i];
                    // Every value except the photo is written into the SQL text: strings are
                    // escaped with SafeSqlLiteral, flags become bit literals, PropertyCode and
                    // SpecialistCode go in unquoted, and SurveyDate is converted from a nullable
                    // date.
                    sql = insertSQL + 
                        " values (" + dr["PropertyCode"].ToString() + 
                        ", '" + SqlHelpers.SafeSqlLiteral(dr["Description"].ToString()) + 
                        "', '" + SqlHelpers.SafeSqlLiteral(dr["FileName"].ToString()) + 
                        "', @PhotoFile, '" + SqlHelpers.SafeSqlLiteral(dr["PathName"].ToString()) +
                        "', " + SqlHelpers.ConvertBooleanToBit(ConvertAdapter.ToBoolean(dr["Portrait"].ToString())) +
                        ", " + ConvertAdapter.ToInt32(dr["SpecialistCode"].ToString()) +
                        ", " + SqlHelpers.ConvertBooleanToBit(ConvertAdapter.ToBoolean(dr["Updated"].ToString())) +
                        ", '" + SqlHelpers.SafeSqlLiteral(dr["SurveyorName"].ToString()) + 
                        "', " + SqlHelpers.ConvertDateSqlString(ConvertAdapter.ToNullableDateTime(dr["SurveyDate"])) + ")";
            
                    // Now read the photo file into the destination parameter
                    byte[] photo = new byte[] { };
                    // The same lookup as in the asbestos export: the file is taken from PhotoPath
                    // plus the row's FileName, and any failure leaves an empty array.
                    if (this.ExportPhotographFiles)
                        try
                        {
                            if (File.Exists(Path.Combine(SystemSettings.PhotoPath, dr["FileName"].ToString())))
                                photo = Utilities.ReadFileBytes(Path.Combine(SystemSettings.PhotoPath, dr["FileName"].ToString()));
                        }
                        catch { }
            
                    // Only @PhotoFile is a parameter; the rest of the row is already in the
                    // statement text.
                    System.Data.SqlServerCe.SqlCeCommand command = new System.Data.SqlServerCe.SqlCeCommand(sql);
                    command.Parameters.Add("@PhotoFile", photo);
                    cfSql.Execute(command);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Export Photos to SDF surveys database:  " + ex.Message);
            }
            finally 
            {
                cfSql.Dispose();
            }
            // Function Ends
        }
        #endregion
        #endregion

        #region RdSAP2009_991
        /// <summary>
        /// Writes one P_Project row per selected property into lsEPC.sdf rather than surveys.sdf,
        /// with no photo data.
        /// </summary>
        private void CopyRdSAP2009_991FromSQLToSDF(bool CopyData)
        {
            SQLServer sqlServer = Utilities.CreateSqlServer();
            SQLCeServer cfSql = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "lsEPC.sdf"));
            string sql;
            
            string createSQL;
            // A fixed schema for P_Project; its column order matches the select and insert below.
            createSQL = @"CREATE TABLE [P_Project]
(
	[UserID] [int],
	[PropertyCode] [int],
	[Selected] [bit],
	[UPRN] [nvarchar](20),
	[Address1] [nvarchar](255),
	[Address2] [nvarchar](30),
	[Address3] [nvarchar](30),
	[Town] [nvarchar](30),
	[County] [nvarchar](30),
	[Postcode] [nvarchar](10),
	[SurveyDate] [datetime],
	[CertificateDate] [datetime],
	[Comments] [ntext],
	[ReportSent] [bit],
	[ReplaceReport] [bit],
	[Deleted] [bit],
	[HAName] [nvarchar](50),
	[HAUPRN] [nvarchar](50),
	[PPC] [bit],
	[PPCTime] [datetime],
	[PPCSurveyType] [nvarchar](50),
	[PhotoFilename] [nvarchar](255),
	[Address1Cloned] [nvarchar](255),
	[PostcodeCloned] [nvarchar](10),
    [ConsultantName] [nvarchar](100),
    [SurveyorName] [nvarchar](100) 
)";

            // NULL placeholders keep the result in P_Project column order; UPRN is selected twice,
            // the second copy standing for HAUPRN, and CloneType is renamed PPCSurveyType. Both
            // inner joins mean a property must have rows in both 991 tables to be included.
            sql = @"
select
NULL as [UserID],
[Surveys - Properties].[PropertyCode],
NULL as [Selected],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2], 
NULL as [Address3],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[991 RdSAP2009-P_Data_RDSAP_991_1].[SurveyDate],
NULL as [CertificateDate],
[991 RdSAP2009-P_Data_RDSAP_991_3].[Comments], 
NULL as [ReportSent],
NULL as [ReplaceReport],
NULL as [Deleted],
NULL as [HAName],
[Surveys - Properties].[UPRN],
NULL as [PPC],
NULL as [PPCTime],
[991 RdSAP2009-P_Data_RDSAP_991_3].[CloneType] As PPCSurveyType,
NULL as [PhotoFilename],
NULL as [Address1Cloned],
NULL as [PostcodeCloned],
[991 RdSAP2009-P_Data_RDSAP_991_3].[ConsultantName],
[991 RdSAP2009-P_Data_RDSAP_991_3].[SurveyorName]

from [Surveys - Properties] 
inner join [991 RdSAP2009-P_Data_RDSAP_991_1] ON [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]=[Surveys - Properties].[PropertyCode]
inner join [991 RdSAP2009-P_Data_RDSAP_991_3] ON [991 RdSAP2009-P_Data_RDSAP_991_3].[PropertyCode]=[Surveys - Properties].[PropertyCode] 

where " + this.SelectionCriteria;
            sql += "ORDER BY [Surveys - Properties].[PropertyCode]";

            // Create schema
            try
            {
                // The schema and the PropertyCode index are created even when CopyData is false,
                // leaving an empty indexed table.
                UpdateProgress("lsEPC: Creating Schema", true);
                cfSql.Execute(createSQL);
                cfSql.Execute("CREATE INDEX PropertyCode ON [P_Project] (PropertyCode ASC)");

                // Insert the data into the new tables
                if (!CopyData) return;

                // Here the data progress message appears only when data is actually copied, unlike
                // the two surveys.sdf exports.
                UpdateProgress("lsEPC: Inserting Data", true);
                
                string insertSQL;
                // The statement text is built again for each row, so the reused sql variable no
                // longer holds the select.
                DataTable dt = sqlServer.GetDataTable(sql);
                insertSQL = @"
insert into [P_Project]
(
	[UserID],
	[PropertyCode],
	[Selected],
	[UPRN],
	[Address1],
	[Address2],
	[Address3],
	[Town],
	[County],
	[Postcode],
	[SurveyDate],
	[CertificateDate],
	[Comments],
	[ReportSent],
	[ReplaceReport],
	[Deleted],
	[HAName],
	[HAUPRN],
	[PPC],
	[PPCTime],
	[PPCSurveyType],
	[PhotoFilename],
	[Address1Cloned],
	[PostcodeCloned],
    [ConsultantName],
    [SurveyorName]
)
";
                
                // Each result row becomes a single insert, executed one at a time.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow dr = dt.Rows[i];
                    // Columns with no source value are written as literal NULLs instead of being
                    // read from the row. Both UPRN reads take the first UPRN column, and the same
                    // value fills HAUPRN. The numeric PPCSurveyType is passed through
                    // SAP2005.GetCloneType and stored as text.
                    sql = insertSQL + 
                            " values (NULL, " + dr["PropertyCode"] +
                            ", NULL, '" + SqlHelpers.SafeSqlLiteral(dr["UPRN"].ToString()) +
                            "', '" + SqlHelpers.SafeSqlLiteral(dr["Address1"].ToString()) +
                            "', '" + SqlHelpers.SafeSqlLiteral(dr["Address2"].ToString()) +
                            "', NULL, '" + SqlHelpers.SafeSqlLiteral(dr["Town"].ToString()) +
                            "', '" + SqlHelpers.SafeSqlLiteral(dr["County"].ToString()) +
                            "', '" + SqlHelpers.SafeSqlLiteral(dr["Postcode"].ToString()) +
                            "', " + SqlHelpers.ConvertDateSqlString(ConvertAdapter.ToDateTime(dr["SurveyDate"])) +
                            ", NULL, " + 
                            "'" + SqlHelpers.SafeSqlLiteral(dr["Comments"].ToString()) +
                            "', NULL, NULL, NULL, NULL, " +
                            "'" + SqlHelpers.SafeSqlLiteral(dr["UPRN"].ToString()) +
                            "', NULL, NULL, " +
                            "'" + SqlHelpers.SafeSqlLiteral(SAP2005.GetCloneType(ConvertAdapter.ToInt32(dr["PPCSurveyType"]))) +
                            "', NULL, NULL, NULL, " +
                            "'" + SqlHelpers.SafeSqlLiteral(dr["ConsultantName"].ToString()) + "', " +
                            "'" + SqlHelpers.SafeSqlLiteral(dr["SurveyorName"].ToString()) + "' )";


                    // No parameters are added because the whole row is already in the SQL text.
                    System.Data.SqlServerCe.SqlCeCommand command = new System.Data.SqlServerCe.SqlCeCommand(sql);

                    cfSql.Execute(command);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Export RdSAP2009 to SDF surveys database:  " + ex.Message);
            }
            finally
            {
                cfSql.Dispose();
            }
            // Function Ends
        }
        #endregion

        #endregion
    }
}

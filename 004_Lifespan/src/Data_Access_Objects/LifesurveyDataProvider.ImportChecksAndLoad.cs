/*
 * Brings the handheld survey file surveys.sdf in LocalPath up to the current schema, checks where
 * it came from and which version it is against the desktop settings, loads its rows into in-memory
 * tables, and copies them into the SQL Server database inside one transaction. Each method opens
 * its own SQLCeServer on the file and disposes it when it finishes, so no connection is held
 * between calls. LoadLifesurveyData fills AddressesTable, AddressesNotImported and the section
 * tables. The Copy* flags decide which section tables are loaded there and which Import* calls
 * CopyTablesFromSDFToSQL makes. Addresses whose SurveyTemplate bit is 1 are left out of every load
 * query.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text;

using Aspose.Cells;
using System.Data;
using System.Windows.Forms;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {
        /// <summary>
        /// Each alter runs in its own try with the error swallowed. A statement that fails, for
        /// example because the column is already there, is skipped, and the method carries on to
        /// the next one.
        /// </summary>
        public void EnsureCompatibilityOfSdf()
        {
            // This function is to update the database to the new / latest schema
            SQLCeServer surveysCEserver = new SQLCeServer("Data Source=" + Path.Combine(LocalPath,"surveys.sdf"));
            try
            {
                // Added first and on its own because every later query in this class filters on
                // SurveyTemplate. When the column already exists the error is ignored.
                surveysCEserver.Execute("alter table [lsSurveysAddresses] add SurveyTemplate bit");
            }
            catch { }

            // These lines are purely to add the extra attribute fields to the Lifesurvey database
            bool AtLeastOneUpdateRequired=false;
            // Execute throws before the flag is set whenever an alter fails, so the flag ends up
            // true only if at least one of the following alters adds its columns.
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysPropertyAttributes] add SurveyorName varchar(40), SurveyDate datetime");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysDecentHomes] add SurveyorName varchar(40)");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysWHQS] add SurveyorName varchar(40)");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysHHSRS] add SurveyorName varchar(40)");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysPhotos] add Updated bit, SurveyorName varchar(40), SurveyDate datetime");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysMaintenance] add SurveyorName varchar(40), SurveyDate datetime");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            try // Ignore errors that are returned
            {
                surveysCEserver.Execute("alter table [lsSurveysSpecialist] add Updated bit, SurveyorName varchar(40), SurveyDate datetime");
                AtLeastOneUpdateRequired = true;
            }
            catch { }
            // Runs only when one of the alters above succeeded. It copies the address-level
            // Updated flag down to every section table, so sections of properties already marked
            // as updated count as updated too. Example: a non-template property 12 with Updated =
            // 1 gets Updated = 1 in all eight section tables listed below.
            if (AtLeastOneUpdateRequired)
            {
                UpdateOverallProgress("Making Database Compatible with Newer Lifespan Version", false);
                try
                {
                    // Mark the sections of already updated properties as updated
                    DataTable allProperties = surveysCEserver.GetDataTable("select PropertyCode, Updated from [lsSurveysAddresses]"+
                        "where (SurveyTemplate is null or [SurveyTemplate] <> 1) and [Updated]=1");
                    // Sizes the progress display to the number of properties found, advancing one
                    // step per property.
                    ResetProgress(allProperties.Rows.Count, 1);
                    for (int i = 0; i < allProperties.Rows.Count; i++)
                    {
                        // The label uses i + 1, so with 40 properties it reads "Updating 1 / 40"
                        // through "Updating 40 / 40".
                        UpdateProgress("Updating " + (i + 1) + " / " + allProperties.Rows.Count, true);
                        // PropertyCode is converted to a long and joined straight into the SQL
                        // text. As a number it needs no quotes in the where clause.
                        surveysCEserver.Execute("update [lsSurveysAsbestos] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysPropertyAttributes] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysDecentHomes] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysWHQS] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysHHSRS] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysPhotos] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysMaintenance] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                        surveysCEserver.Execute("update [lsSurveysSpecialist] set [Updated] = 1 where PropertyCode = " + Convert.ToInt64(allProperties.Rows[i]["PropertyCode"]));
                    }
                }
                catch (Exception ex)
                {
                    // The original error is kept as the inner exception, so the cause is still
                    // available to whoever catches this.
                    throw new Exception("Unable to Make Surveys Database Compatible, please contact Harbourline Software for Assistance.", ex);
                }
                finally
                {
                    surveysCEserver.Dispose();
                }
            }

            // These columns are added after the backfill step and never set
            // AtLeastOneUpdateRequired. Adding them therefore never triggers the Updated backfill.
            try
            {
                surveysCEserver.Execute("alter table [lsSurveysHHSRS] add R1_1Cost float,R1_2Cost float,R1_3Cost float,R1_4Cost float,R1_5Cost float,R1_6Cost float,R1_7Cost float,R1_8Cost float,R1_9Cost float,R1_10Cost float,R2_1Cost float,R2_2Cost float,R2_3Cost float,R2_4Cost float,R3_1Cost float,R3_2Cost float,R3_3Cost float,R3_4Cost float,R4_1Cost float,R4_2Cost float,R4_3Cost float,R4_4Cost float,R4_5Cost float,R4_6Cost float,R4_7Cost float,R4_8Cost float,R4_9Cost float,R4_10Cost float,R4_11Cost float");
            }
            catch { }
            try
            {
                surveysCEserver.Execute("alter table [lsSurveysAddresses] add PropertyNotes ntext");
            }
            catch { }
            try
            {
                surveysCEserver.Execute("alter table [lsSurveysMaintenance] add InstallationDate datetime");
            }
            catch { }
            try
            {
                surveysCEserver.Execute("alter table [lsSurveysMaintenance] add Status varchar(50), StatusComments varchar(150)");
            }
            catch { }
            // The alter and the copy share one try block. Once the new R2_7a and R3_10a columns
            // exist, the alter fails and the update is skipped, so the values are copied from the
            // R2_7 and R3_10 columns only when the columns are first created. Later changes to the
            // new columns are not overwritten.
            try {
                surveysCEserver.Execute(@"
alter table [lsSurveysWHQS] add 
R2_7aClass nvarchar(50),
R2_7aCost [float],
R2_7a [smallint],
R3_10aClass nvarchar(50),
R3_10aCost [float],
R3_10a [smallint];
");
                surveysCEserver.Execute(@"
update [lsSurveysWHQS] set 
R2_7aClass = R2_7Class,
R2_7aCost = R2_7Cost,
R2_7a = R2_7,
R3_10aClass = R3_10Class,
R3_10aCost = R3_10Cost,
R3_10a = R3_10;
");
            } catch {}

            surveysCEserver.Dispose();
        }


        /// <summary>
        /// Returns true when the import may go on. The Value of the LifespanDatabaseName setting is
        /// compared with SystemSettings.SQLDatabase using a case-sensitive string comparison. A
        /// mismatch asks the user, and only OK gives true.
        /// </summary>
        public bool VerifyOriginAgainstImportDatabase()
        {
            SQLCeServer lifesurveyDb = new SQLCeServer(@"Data Source="+Path.Combine(LocalPath,"surveys.sdf"));
            try
            {
                // Reads a single Settings row from the handheld file. Any exception raised while
                // reading or comparing it falls into the catch below, which returns true.
                DataRow lifespanDatabaseSetting = lifesurveyDb.GetDataRow("select [Value] from [Settings] where [Name] = 'LifespanDatabaseName'");
                if (lifespanDatabaseSetting["Value"].ToString() != SystemSettings.SQLDatabase)
                {
                    return MessageBox.Show("The Lifesurvey database originated from a Lifespan database called '" + lifespanDatabaseSetting["Value"].ToString() +
                        "'." + Environment.NewLine + Environment.NewLine +
                        "This is different to the current Lifespan database, called '" + SystemSettings.SQLDatabase +
                        "'." + Environment.NewLine + Environment.NewLine +
                        "Ignore this discrepancy and continue the import?","Verify Import", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.OK;
                }
                return true;
            }
            catch
            {
                // A file whose setting can't be read is let through rather than blocking the
                // import.
                return true;
            }
            finally
            {
                lifesurveyDb.Dispose();
            }
        }

        /// <summary>
        /// Returns true to allow the import. The file's LifesurveyDatabaseVersion is compared with
        /// Core.Utilities.LifesurveyDatabaseVersion: a lower version asks the user, a higher one
        /// refuses, and an equal one passes.
        /// </summary>
        public bool VerifyLifesurveyDatabaseVersion()
        {
            SQLCeServer lifesurveyDb = new SQLCeServer(@"Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));
            try
            {
                DataRow lifesurveyDatabaseVersion = lifesurveyDb.GetDataRow("select [Value] from [Settings] where [Name] = 'LifesurveyDatabaseVersion'");
                // Stays 0 when the Settings row is missing, so a file without a version is treated
                // as older than the application and the user gets the prompt.
                int version = 0;
                if (lifesurveyDatabaseVersion != null)
                {
                    version = ConvertAdapter.ToInt32(lifesurveyDatabaseVersion["Value"]);
                }
                // Example: a file at version 3 against an application at version 5 shows the
                // prompt, and OK returns true while Cancel returns false.
                if (version < Core.Utilities.LifesurveyDatabaseVersion)
                {
                    return MessageBox.Show("The Lifesurvey database [v" + version + "] originated from an older, less compatible version of the Lifespan database [v" + 
                        Core.Utilities.LifesurveyDatabaseVersion + "]." + Environment.NewLine + 
                        "This may cause the import to default any new fields.  Should the import fail, please contact Lifespan support immediately." + Environment.NewLine +
                        "The PDA should be updated with the latest version of Lifesurvey as soon as possible." + Environment.NewLine+Environment.NewLine +
                        "Would you like to continue the import?", "Verify Import",
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.OK;
                }
                // Example: a file at version 6 against an application at version 5 shows an
                // information message and always returns false, so the user can't override it.
                if (version > Core.Utilities.LifesurveyDatabaseVersion)
                {
                    MessageBox.Show("The Lifesurvey database [v" + version + "] originated from an incompatible (newer) version of the Lifespan database [v" +
                        Core.Utilities.LifesurveyDatabaseVersion + "]." + Environment.NewLine + "Please upgrade Lifespan in order to continue the import.  " +
                         "Please contact Lifespan support should you require advice.", "Verify Import"
                        , MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return false;
                }
                return true;
            }
            catch
            {
                // As in the origin check, any exception while reading the version lets the import
                // continue.
                return true;
            }
            finally
            {
                lifesurveyDb.Dispose();
            }
        }

        /// <summary>
        /// Only informs the user and changes no data. For each rates item in the handheld lookup,
        /// it queries SQL Server for the same RatesItemCode with IsLocked = 1. That is one query
        /// per row.
        /// </summary>
        public void PromptUserWithLockedItems(SQLServer server)
        {
            SQLCeServer lifesurveyDb = new SQLCeServer(@"Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));
            try
            {
                DataTable rates = lifesurveyDb.GetDataTable("select * from [lsLookupRatesItems]");
                string locked = string.Empty;
                for (int i = 0; i < rates.Rows.Count; i++)
                {
                    // A returned row means the item is locked on the server, and a null result
                    // means the item is missing there or not locked.
                    DataRow test = server.GetDataRow(@"
select [RatesItemCode]
from [Lookup - Rates Items]
where [RatesItemCode] = " + Convert.ToInt64(rates.Rows[i]["RatesItemCode"]) + @"
and [IsLocked] = 1 
");
                    if (test != null)
                    {
                        // Builds the message body with one Item name per line. Example: two locked
                        // items give two lines.
                        locked += rates.Rows[i]["Item"].ToString() + Environment.NewLine;
                    }
                }
                if (!string.IsNullOrEmpty(locked))
                {
                    // Shown only when at least one item was found. Any exception in the loop is
                    // swallowed by the catch below, so in that case no message appears.
                    MessageBox.Show("The following items have been locked for editing and will not be imported:" + Environment.NewLine + locked, "Locked Items Present", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
            }
            catch { }
            finally
            {
                lifesurveyDb.Dispose();
            }
        }

        /// <summary>
        /// Shows the progress step first, then deletes the log and then its attributes through
        /// TransmissionLogDao. A failure in either delete is wrapped with the original as the inner
        /// exception.
        /// </summary>
        public void ClearTransmissionLog(SQLServer server)
        {
            TransmissionLogDao transmissionLogDAO = new TransmissionLogDao();
            UpdateOverallProgress("Clearing Transmission Log", true);
            try
            {
                transmissionLogDAO.DeleteLog(server);
                transmissionLogDAO.DeleteTransmissionLogAttribute(server);
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Clear Transmission Log.", ex);
            }
        }

        /// <summary>
        /// All imports share one transaction on server. The eight location categories are imported
        /// before ImportAddress, and the section imports follow, each gated by its Copy flag. An
        /// exception from any step rolls back everything done so far and is thrown again.
        /// </summary>
        private void CopyTablesFromSDFToSQL(SQLServer server)
        {
            try
            {
                server.BeginTransaction();
                ImportLocationCategory(Core.Utilities.LocationDescription.District, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Estate, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Block, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Archetype, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Analysis1, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Analysis2, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Analysis3, server);
                ImportLocationCategory(Core.Utilities.LocationDescription.Analysis4, server);
                ImportAddress(server);
                if (CopyPropertyAttributes)
                {
                    ImportPropertyAttributes(server);
                }
                if (CopyHhsrs)
                {
                    ImportHhsrs(server);
                }
                // One flag covers two imports: ImportDecentHomes and ImportWelshHousing both run
                // under CopyDecentHomes.
                if (CopyDecentHomes)
                {
                    ImportDecentHomes(server);
                    ImportWelshHousing(server);
                }
                if (CopyPlannedMaintenance)
                {
                    ImportMaintenance(server);
                }
                if (CopySpecialistSurveys)
                {
                    ImportSpecialistSurveys(server);
                }
                if (CopyAsbestos)
                {
                    ImportAsbestos(server);
                }
                if (CopyPhotographs)
                {
                    ImportPhotographs(server);
                }
                if (CopySignatures)
                {
                    ImportSignatures(server);
                }
                if (CopyRdSAP)
                {
                    ImportRdSAP2009(server);
                }
                if (CopyFire)
                {
                    ImportFire(server);
                }
                server.CommitTransaction();
            }
            catch (Exception ex)
            {
                server.RollbackTransaction();
                throw ex;
            }
            finally
            {
                // The server passed in is disposed here whether the import succeeds or fails, so
                // the caller can't use it after this call.
                server.Dispose();
            }
        }

        /// <summary>
        /// Reads from two compact files, surveys.sdf and lsEPC.sdf. Results go into the table
        /// fields of this class instead of being returned. A failure in any of them, except the
        /// fire tables, is wrapped and thrown.
        /// </summary>
        private void LoadLifesurveyData()
        {
            UpdateOverallProgress("Loading Survey Data...", true);
            SQLCeServer surveysCEserver = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));
            SQLCeServer epcCEserver = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "lsEPC.sdf"));
            try
            {
                // Every join is an inner join, so an address drops out of AddressesTable when any
                // one of its eight location codes has no matching row in its lookup table.
                // Template addresses are excluded with "is null or <> 1".
                AddressesTable = surveysCEserver.GetDataTable(
                    "select *, [lsSurveysDistricts].[DistrictName], [lsSurveysEstates].[EstateName], [lsSurveysBlocks].[BlockName], [lsSurveysArchetypes].[ArchetypeName], [lsSurveysAnalysisA].[AnalysisName] as [Analysis1Name], [lsSurveysAnalysisB].[AnalysisName] as [Analysis2Name], [lsSurveysAnalysisC].[AnalysisName] as [Analysis3Name], [lsSurveysAnalysisD].[AnalysisName] as [Analysis4Name] from [lsSurveysAddresses] inner join [lsSurveysDistricts] on [lsSurveysAddresses].[DistrictCode] = [lsSurveysDistricts].[DistrictCode] inner join [lsSurveysEstates] on [lsSurveysAddresses].[EstateCode] = [lsSurveysEstates].[EstateCode] inner join [lsSurveysBlocks] on [lsSurveysAddresses].[BlockCode] = [lsSurveysBlocks].[BlockCode] inner join [lsSurveysArchetypes] on [lsSurveysAddresses].[ArchetypeCode] = [lsSurveysArchetypes].[ArchetypeCode] inner join [lsSurveysAnalysisA] on [lsSurveysAddresses].[Analysis1Code] = [lsSurveysAnalysisA].[AnalysisCode] inner join [lsSurveysAnalysisB] on [lsSurveysAddresses].[Analysis2Code] = [lsSurveysAnalysisB].[AnalysisCode] inner join [lsSurveysAnalysisC] on [lsSurveysAddresses].[Analysis3Code] = [lsSurveysAnalysisC].[AnalysisCode] inner join [lsSurveysAnalysisD] on [lsSurveysAddresses].[Analysis4Code] = [lsSurveysAnalysisD].[AnalysisCode] where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] <> 1"
                );
                // The UPRNs of the addresses the joins leave out (a location code of 0 has no lookup row), for the
                // receive window to name when the import finishes.
                StringBuilder notImported = new StringBuilder();
                // Reruns the address query without the joins and looks up each PropertyCode in
                // AddressesTable with DataTable.Select. Example: of three non-template addresses,
                // one whose district code has no lookup row leaves AddressesNotImported holding
                // that single UPRN followed by a newline. The string is empty when every address
                // joined.
                foreach (DataRow address in surveysCEserver.GetDataTable("select [PropertyCode], [UPRN] from [lsSurveysAddresses] where SurveyTemplate is null or [SurveyTemplate] <> 1").Rows)
                    if (AddressesTable.Select("PropertyCode = " + ConvertAdapter.ToInt32(address["PropertyCode"])).Length == 0)
                        notImported.AppendLine(ConvertAdapter.ToString(address["UPRN"]));
                AddressesNotImported = notImported.ToString();

                // The section queries filter with SurveyTemplate = 0. For a bit column this
                // selects the same non-null rows as <> 1 above. Each query also brings the owning
                // address's UPRN.
                if (CopyPropertyAttributes)
                {
                    PropertyAttributesTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysPropertyAttributes] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysPropertyAttributes].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 "+
                            "order by [lsSurveysPropertyAttributes].[PropertyCode]");
                }

                if (CopyPlannedMaintenance)
                {
                    MaintenanceTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysMaintenance] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysMaintenance].[PropertyCode] " +
                        "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 "+
                            "order by [lsSurveysMaintenance].[PropertyCode]");
                }

                // Unlike the attributes, maintenance, specialist, asbestos and photo queries, the
                // Decent Homes, WHQS and HHSRS queries have no order by clause.
                if (CopyDecentHomes)
                {
                    DecentHomesTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysDecentHomes] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysDecentHomes].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0"
                    );
                }
                // WHQS rows are loaded under the CopyDecentHomes flag, the same flag that runs
                // ImportWelshHousing.
                if (CopyDecentHomes)
                {
                    WHQSTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysWHQS] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysWHQS].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                }

                if (CopySpecialistSurveys)
                {
                    SpecialistSurveysTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysSpecialist] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysSpecialist].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 "+
                            "order by [lsSurveysSpecialist].[PropertyCode]");
                }

                if (CopyAsbestos)
                {
                    AsbestosTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysAsbestos] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysAsbestos].[PropertyCode] "+
                        "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 "+
                            "order by [lsSurveysAsbestos].[PropertyCode]");
                }

                if (CopyHhsrs)
                {
                    HHSRSTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysHHSRS] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysHHSRS].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0"
                    );
                }

                if (CopyPhotographs)
                {
                    PhotographsTable =
                        surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [lsSurveysPhotos] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [lsSurveysPhotos].[PropertyCode] " +
                        "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 "+
                            "order by [lsSurveysPhotos].[PropertyCode]");
                }

                // Errors here are swallowed. A fire table whose query wasn't reached because of an
                // error keeps whatever it held before, and loading carries on to RdSAP.
                if (CopyFire)
                {
                    try
                    {
                        // The two lookup tables are read whole, with no template filter, because
                        // they aren't tied to any property.
                        FireTypeTable = surveysCEserver.GetDataTable("select * from [LookupFireTypes]");
                        FireDescriptionTable = surveysCEserver.GetDataTable("select * from [LookupFireDescriptions]");
                        FireSummaryTable2 = surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [SurveysFireSummaryA] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [SurveysFireSummaryA].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                        FireTrainingTable = surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [SurveysFireTraining] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [SurveysFireTraining].[PropertyCode] " +
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                        FireAssessmentTable = surveysCEserver.GetDataTable("select *, [lsSurveysAddresses].[UPRN] from [SurveysFireAssessments] inner join [lsSurveysAddresses] on [lsSurveysAddresses].[PropertyCode] = [SurveysFireAssessments].[PropertyCode] "+
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0"
                        );
                        // Hazards and risk protectors have no PropertyCode of their own. They
                        // reach the address through their assessment's FireAssessmentCode and
                        // select only their own columns plus UPRN.
                        FireHazardTable = surveysCEserver.GetDataTable("select [SurveysFireHazards].*, [lsSurveysAddresses].[UPRN] from [lsSurveysAddresses] inner join [SurveysFireAssessments] on [lsSurveysAddresses].[PropertyCode] = [SurveysFireAssessments].[PropertyCode] inner join [SurveysFireHazards] on [SurveysFireHazards].[FireAssessmentCode] = [SurveysFireAssessments].[FireAssessmentCode] "+
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                        FireRiskProtectorTable = surveysCEserver.GetDataTable("select [SurveysFireRiskProtectors].*, [lsSurveysAddresses].[UPRN] from [lsSurveysAddresses] inner join [SurveysFireAssessments] on [lsSurveysAddresses].[PropertyCode] = [SurveysFireAssessments].[PropertyCode] inner join [SurveysFireRiskProtectors] on [SurveysFireRiskProtectors].[FireAssessmentCode] = [SurveysFireAssessments].[FireAssessmentCode] "+
                            "where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0");
                    }
                    catch
                    {}
                }

                // Collects the PropertyCodes of the non-template addresses in surveys.sdf into a
                // comma list, then uses it in an IN clause against the separate EPC file.
                if (CopyRdSAP)
                {
                    
                    string queryAddress = @"select [lsSurveysAddresses].[PropertyCode], [lsSurveysAddresses].[UPRN] from [lsSurveysAddresses] where SurveyTemplate is null or [lsSurveysAddresses].[SurveyTemplate] = 0 ";
                    ArrayList UPRNs = new ArrayList();
                    StringBuilder propCodes = new StringBuilder();
                    try
                    {
                        DataTable surveysAddresses = surveysCEserver.GetDataTable(queryAddress);
                        ResetProgress(surveysAddresses.Rows.Count, 1);
                        for (int i = 0; i < surveysAddresses.Rows.Count; i++)
                        {
                            UpdateProgress("Checking RdSAP2009 for Updated Surveys " + (i + 1) + " / " + surveysAddresses.Rows.Count, true);
                            DataRow surveysAddress = surveysAddresses.Rows[i];
                            // Example: codes 4, 9 and 15 build "4,9,15," here, and the trailing
                            // comma is removed below to give "4,9,15".
                            propCodes.Append(Convert.ToInt64(surveysAddress["PropertyCode"]));
                            propCodes.Append(",");
                            UPRNs.Add(surveysAddress["UPRN"]);
                        }
                        // With no addresses, "0" is appended so the clause reads "in (0)" and not
                        // the empty "in ()". That query returns no rows as long as no project has
                        // PropertyCode 0.
                        if (surveysAddresses.Rows.Count > 0)
                        {
                            propCodes.Remove(propCodes.Length - 1, 1);
                        }
                        else
                        {
                            propCodes.Append("0");
                        }
                    }
                    catch (Exception ex)
                    {
                        // Only failures while reading the address list are wrapped with this
                        // message. An error from the EPC query below is wrapped by the outer catch
                        // instead.
                        throw new Exception("Unable to determine RdSAP2009 UPRNs which have been updated.",ex);
                    }
                    // Joins each EPC project to its RdSAP data on PropertyCode. The codes taken
                    // from surveys.sdf are matched against the PropertyCode values stored in
                    // lsEPC.sdf.
                    queryAddress = "select ";
                    queryAddress += "[P_Project].[HAUPRN], ";
                    queryAddress += "[P_Project].[PPCSurveyType], ";
                    queryAddress += "[P_Project].[ConsultantName],";
                    queryAddress += "[P_Project].[SurveyDate], ";
                    queryAddress += "[P_Project].[SurveyorName], ";
                    queryAddress += "[P_Project].[Comments], ";
                    queryAddress += "[P_Data_RDSAP].* ";
                    queryAddress += "from [P_Project] ";
                    queryAddress += "inner join [P_Data_RDSAP] ON [P_Data_RDSAP].[PropertyCode] = [P_Project].[PropertyCode] ";
                    queryAddress += "where [P_Project].PropertyCode in (" + propCodes.ToString() + ")";

                    RdSAP2009Table = epcCEserver.GetDataTable(queryAddress);
                }
            }
            catch (Exception ex)
            {
                // Both compact connections are disposed in the finally block below, whether
                // loading succeeded or failed.
                throw new Exception("Unable to Load Lifesurvey data into Memory.", ex);
            }
            finally
            {
                surveysCEserver.Dispose();
                epcCEserver.Dispose();
            }
        }

        /// <summary>
        /// Reads the whole table with select * only to get its column list. Column names are then
        /// compared with a case-sensitive ==, so "UPRN" doesn't match "uprn".
        /// </summary>
        private bool DoesFieldExist(string TableName, string Fieldname, SQLCeServer ceserver)
        {
            try
            {
                // A ] in the table name is doubled so the bracketed identifier stays intact.
                // Example: a]b becomes [a]]b].
                DataTable table = ceserver.GetDataTable("select * from [" + TableName.Replace("]", "]]") + "]");
                bool exists = false;
                // The loop doesn't stop at the first match, but the result is the same. The method
                // returns false when no column matches and throws again if the query fails.
                for (int i = 0; i < table.Columns.Count; i++)
                {
                    if (table.Columns[i].ColumnName == Fieldname)
                    {
                        exists = true;
                    }
                }
                return exists;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}

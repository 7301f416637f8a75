/*
 * Imports Decent Homes assessment rows from an in-memory table into the server database, one
 * property at a time. For each selected row it builds a DecentHomes transfer object from the row's
 * columns and runs it through the business calculation. It then inserts or updates the main
 * record, logs a history entry of the changes, and mirrors the record into a separate history
 * table. Rows marked as not updated also get a transmission log entry. Progress is reported per
 * row, and any failure stops the whole import and is rethrown with a general message.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {

        #region DecentHomes

        /// <summary>
        /// Walks every row of DecentHomesTable in order, writing each selected row straight to the
        /// server through the DAOs. Any exception ends the loop at that row. Rows saved before it
        /// stay saved, because nothing here undoes them.
        /// </summary>
        private void ImportDecentHomes(SQLServer server)
        {
            // Built from LocalPath plus the file name "surveys.sdf", and disposed in the finally
            // block whether the import finishes or throws.
            SQLCeServer ce = new SQLCeServer("Data Source=" + System.IO.Path.Combine(this.LocalPath, "surveys.sdf"));

            AddressDao addDao = new AddressDao();
            DecentHomesDao dhDao = new DecentHomesDao();
            // A second DAO bound to the DecentHomesHistory table, so the same select/create/update
            // calls write a parallel copy of each record there.
            DecentHomesDao dhHistoryDao = new DecentHomesDao(DecentHomesDao.DecentHomesTable.DecentHomesHistory);

            // Declared outside the loop and reassigned for each row, so after the loop it holds
            // the UPRN of the last row read.
            var UPRN = string.Empty;

            UpdateOverallProgress("Importing Decent Homes Assessments", true);

            try
            {
                System.Data.DataTable table = DecentHomesTable;

                // Sizes the progress display to the row count before any row is touched. For an
                // empty table the loop below never runs, and only the finally block does anything.
                ResetProgress(table.Rows.Count, 1);

                for (int i = 0; i < table.Rows.Count; i++)
                {
                    // Shown for every row, including rows skipped by the filter below. With 3 rows
                    // the messages run "Importing 1 / 3" through "Importing 3 / 3".
                    UpdateProgress("Importing " + (i + 1) + " / " + table.Rows.Count, true);

                    System.Data.DataRow row = table.Rows[i];
                    UPRN = row["UPRN"].ToString();

                    // Uses the row's own PropertyCode column, converted with Convert.ToInt32,
                    // which throws on a DBNull value and so would end the whole import through the
                    // outer catch. The code written to the server is looked up separately from the
                    // UPRN below.
                    var componentUpdated = SurveyComponentWasUpdated(table, Convert.ToInt32(row["PropertyCode"]));
                    // A row is imported only if all surveys are being imported or its component
                    // was updated. Any other row is skipped without writing anything.
                    if (ImportAllSurveys == true || componentUpdated == true)
                    { 
                        Transfer_Objects.DecentHomes dh = new Transfer_Objects.DecentHomes();
                        // The server's property code is resolved from the row's UPRN rather than
                        // copied from the row. Every later select, save and log entry uses this
                        // resolved code.
                        dh.PropertyCode = addDao.GetPropertyCode(UPRN, server);

                        // The remaining columns are copied one to one onto properties of the same
                        // name, using the ConvertAdapter method that matches each property's type.
                        // A column added to the table must also be mapped here, or it will not
                        // reach the server.
                        dh.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
                        dh.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
                        dh.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
                        dh.Comments = ConvertAdapter.ToString(row["Comments"]);
                        dh.CompliantOverride = ConvertAdapter.ToBoolean(row["CompliantOverride"]);
                        dh.CompliantOverrideReason = ConvertAdapter.ToString(row["CompliantOverrideReason"]);
                        dh.DH1_1 = ConvertAdapter.ToBoolean(row["DH1_1"]);
                        dh.DH1_1Cost = ConvertAdapter.ToDouble(row["DH1_1Cost"]);
                        dh.DH1_2 = ConvertAdapter.ToBoolean(row["DH1_2"]);
                        dh.DH1_2Cost = ConvertAdapter.ToDouble(row["DH1_2Cost"]);
                        dh.DH1_3 = ConvertAdapter.ToBoolean(row["DH1_3"]);
                        dh.DH1_3Cost = ConvertAdapter.ToDouble(row["DH1_3Cost"]);
                        dh.DH1_4 = ConvertAdapter.ToBoolean(row["DH1_4"]);
                        dh.DH1_4Cost = ConvertAdapter.ToDouble(row["DH1_4Cost"]);
                        dh.DH1_5 = ConvertAdapter.ToBoolean(row["DH1_5"]);
                        dh.DH1_5Cost = ConvertAdapter.ToDouble(row["DH1_5Cost"]);
                        dh.DH1_6 = ConvertAdapter.ToBoolean(row["DH1_6"]);
                        dh.DH1_6Cost = ConvertAdapter.ToDouble(row["DH1_6Cost"]);
                        dh.DH1_7 = ConvertAdapter.ToBoolean(row["DH1_7"]);
                        dh.DH1_7Cost = ConvertAdapter.ToDouble(row["DH1_7Cost"]);
                        dh.DH1_8 = ConvertAdapter.ToBoolean(row["DH1_8"]);
                        dh.DH1_8Cost = ConvertAdapter.ToDouble(row["DH1_8Cost"]);
                        dh.DH1_9 = ConvertAdapter.ToBoolean(row["DH1_9"]);
                        dh.DH1_9Cost = ConvertAdapter.ToDouble(row["DH1_9Cost"]);
                        dh.DH2Key10Cost = ConvertAdapter.ToDouble(row["DH2Key10Cost"]);
                        dh.DH2Key11Cost = ConvertAdapter.ToDouble(row["DH2Key11Cost"]);
                        dh.DH2Key1Cost = ConvertAdapter.ToDouble(row["DH2Key1Cost"]);
                        dh.DH2Key2Cost = ConvertAdapter.ToDouble(row["DH2Key2Cost"]);
                        dh.DH2Key3Cost = ConvertAdapter.ToDouble(row["DH2Key3Cost"]);
                        dh.DH2Key4Cost = ConvertAdapter.ToDouble(row["DH2Key4Cost"]);
                        dh.DH2Key5Cost = ConvertAdapter.ToDouble(row["DH2Key5Cost"]);
                        dh.DH2Key6Cost = ConvertAdapter.ToDouble(row["DH2Key6Cost"]);
                        dh.DH2Key7Cost = ConvertAdapter.ToDouble(row["DH2Key7Cost"]);
                        dh.DH2Key8Cost = ConvertAdapter.ToDouble(row["DH2Key8Cost"]);
                        dh.DH2Key9Cost = ConvertAdapter.ToDouble(row["DH2Key9Cost"]);
                        dh.DH2KeyAge1 = ConvertAdapter.ToString(row["DH2KeyAge1"]);
                        dh.DH2KeyAge10 = ConvertAdapter.ToString(row["DH2KeyAge10"]);
                        dh.DH2KeyAge11 = ConvertAdapter.ToString(row["DH2KeyAge11"]);
                        dh.DH2KeyAge2 = ConvertAdapter.ToString(row["DH2KeyAge2"]);
                        dh.DH2KeyAge3 = ConvertAdapter.ToString(row["DH2KeyAge3"]);
                        dh.DH2KeyAge4 = ConvertAdapter.ToString(row["DH2KeyAge4"]);
                        dh.DH2KeyAge5 = ConvertAdapter.ToString(row["DH2KeyAge5"]);
                        dh.DH2KeyAge6 = ConvertAdapter.ToString(row["DH2KeyAge6"]);
                        dh.DH2KeyAge7 = ConvertAdapter.ToString(row["DH2KeyAge7"]);
                        dh.DH2KeyAge8 = ConvertAdapter.ToString(row["DH2KeyAge8"]);
                        dh.DH2KeyAge9 = ConvertAdapter.ToString(row["DH2KeyAge9"]);
                        dh.DH2KeyPoor1 = ConvertAdapter.ToBoolean(row["DH2KeyPoor1"]);
                        dh.DH2KeyPoor10 = ConvertAdapter.ToBoolean(row["DH2KeyPoor10"]);
                        dh.DH2KeyPoor11 = ConvertAdapter.ToBoolean(row["DH2KeyPoor11"]);
                        dh.DH2KeyPoor2 = ConvertAdapter.ToBoolean(row["DH2KeyPoor2"]);
                        dh.DH2KeyPoor3 = ConvertAdapter.ToBoolean(row["DH2KeyPoor3"]);
                        dh.DH2KeyPoor4 = ConvertAdapter.ToBoolean(row["DH2KeyPoor4"]);
                        dh.DH2KeyPoor5 = ConvertAdapter.ToBoolean(row["DH2KeyPoor5"]);
                        dh.DH2KeyPoor6 = ConvertAdapter.ToBoolean(row["DH2KeyPoor6"]);
                        dh.DH2KeyPoor7 = ConvertAdapter.ToBoolean(row["DH2KeyPoor7"]);
                        dh.DH2KeyPoor8 = ConvertAdapter.ToBoolean(row["DH2KeyPoor8"]);
                        dh.DH2KeyPoor9 = ConvertAdapter.ToBoolean(row["DH2KeyPoor9"]);
                        dh.DH2Other1Cost = ConvertAdapter.ToDouble(row["DH2Other1Cost"]);
                        dh.DH2Other2Cost = ConvertAdapter.ToDouble(row["DH2Other2Cost"]);
                        dh.DH2Other3Cost = ConvertAdapter.ToDouble(row["DH2Other3Cost"]);
                        dh.DH2OtherAge1 = ConvertAdapter.ToString(row["DH2OtherAge1"]);
                        dh.DH2OtherAge2 = ConvertAdapter.ToString(row["DH2OtherAge2"]);
                        dh.DH2OtherAge3 = ConvertAdapter.ToString(row["DH2OtherAge3"]);
                        dh.DH2OtherPoor1 = ConvertAdapter.ToBoolean(row["DH2OtherPoor1"]);
                        dh.DH2OtherPoor2 = ConvertAdapter.ToBoolean(row["DH2OtherPoor2"]);
                        dh.DH2OtherPoor3 = ConvertAdapter.ToBoolean(row["DH2OtherPoor3"]);
                        dh.DH3_1 = ConvertAdapter.ToBoolean(row["DH3_1"]);
                        dh.DH3_1Cost = ConvertAdapter.ToDouble(row["DH3_1Cost"]);
                        dh.DH3_2 = ConvertAdapter.ToBoolean(row["DH3_2"]);
                        dh.DH3_2Cost = ConvertAdapter.ToDouble(row["DH3_2Cost"]);
                        dh.DH3_3 = ConvertAdapter.ToBoolean(row["DH3_3"]);
                        dh.DH3_3Cost = ConvertAdapter.ToDouble(row["DH3_3Cost"]);
                        dh.DH3_4 = ConvertAdapter.ToBoolean(row["DH3_4"]);
                        dh.DH3_4Cost = ConvertAdapter.ToDouble(row["DH3_4Cost"]);
                        dh.DH3_5 = ConvertAdapter.ToBoolean(row["DH3_5"]);
                        dh.DH3_5Cost = ConvertAdapter.ToDouble(row["DH3_5Cost"]);
                        dh.DH3_6 = ConvertAdapter.ToBoolean(row["DH3_6"]);
                        dh.DH3_6Cost = ConvertAdapter.ToDouble(row["DH3_6Cost"]);
                        dh.DH4_1 = ConvertAdapter.ToString(row["DH4_1"]);
                        dh.DH4_1Cost = ConvertAdapter.ToDouble(row["DH4_1Cost"]);
                        dh.DH4_2 = ConvertAdapter.ToString(row["DH4_2"]);
                        dh.DH4_2Cost = ConvertAdapter.ToDouble(row["DH4_2Cost"]);
                        dh.DH4_3 = ConvertAdapter.ToString(row["DH4_3"]);
                        dh.DH4_3Cost = ConvertAdapter.ToDouble(row["DH4_3Cost"]);
                        dh.DwellingType = ConvertAdapter.ToString(row["DwellingType"]);
                        dh.DH1_1Completed = ConvertAdapter.ToBoolean(row["DH1_1Completed"]);
                        dh.DH1_2Completed = ConvertAdapter.ToBoolean(row["DH1_2Completed"]);
                        dh.DH1_3Completed = ConvertAdapter.ToBoolean(row["DH1_3Completed"]);
                        dh.DH1_4Completed = ConvertAdapter.ToBoolean(row["DH1_4Completed"]);
                        dh.DH1_5Completed = ConvertAdapter.ToBoolean(row["DH1_5Completed"]);
                        dh.DH1_6Completed = ConvertAdapter.ToBoolean(row["DH1_6Completed"]);
                        dh.DH1_7Completed = ConvertAdapter.ToBoolean(row["DH1_7Completed"]);
                        dh.DH1_8Completed = ConvertAdapter.ToBoolean(row["DH1_8Completed"]);
                        dh.DH1_9Completed = ConvertAdapter.ToBoolean(row["DH1_9Completed"]);
                        dh.DH2Key1Completed = ConvertAdapter.ToBoolean(row["DH2Key1Completed"]);
                        dh.DH2Key2Completed = ConvertAdapter.ToBoolean(row["DH2Key2Completed"]);
                        dh.DH2Key3Completed = ConvertAdapter.ToBoolean(row["DH2Key3Completed"]);
                        dh.DH2Key4Completed = ConvertAdapter.ToBoolean(row["DH2Key4Completed"]);
                        dh.DH2Key5Completed = ConvertAdapter.ToBoolean(row["DH2Key5Completed"]);
                        dh.DH2Key6Completed = ConvertAdapter.ToBoolean(row["DH2Key6Completed"]);
                        dh.DH2Key7Completed = ConvertAdapter.ToBoolean(row["DH2Key7Completed"]);
                        dh.DH2Key8Completed = ConvertAdapter.ToBoolean(row["DH2Key8Completed"]);
                        dh.DH2Key9Completed = ConvertAdapter.ToBoolean(row["DH2Key9Completed"]);
                        dh.DH2Key10Completed = ConvertAdapter.ToBoolean(row["DH2Key10Completed"]);
                        dh.DH2Key11Completed = ConvertAdapter.ToBoolean(row["DH2Key11Completed"]);
                        dh.DH2Other1Completed = ConvertAdapter.ToBoolean(row["DH2Other1Completed"]);
                        dh.DH2Other2Completed = ConvertAdapter.ToBoolean(row["DH2Other2Completed"]);
                        dh.DH2Other3Completed = ConvertAdapter.ToBoolean(row["DH2Other3Completed"]);
                        dh.DH3_1Completed = ConvertAdapter.ToBoolean(row["DH3_1Completed"]);
                        dh.DH3_2Completed = ConvertAdapter.ToBoolean(row["DH3_2Completed"]);
                        dh.DH3_3Completed = ConvertAdapter.ToBoolean(row["DH3_3Completed"]);
                        dh.DH3_4Completed = ConvertAdapter.ToBoolean(row["DH3_4Completed"]);
                        dh.DH3_5Completed = ConvertAdapter.ToBoolean(row["DH3_5Completed"]);
                        dh.DH3_6Completed = ConvertAdapter.ToBoolean(row["DH3_6Completed"]);
                        dh.DH4_1Completed = ConvertAdapter.ToBoolean(row["DH4_1Completed"]);
                        dh.DH4_2Completed = ConvertAdapter.ToBoolean(row["DH4_2Completed"]);
                        dh.DH4_3Completed = ConvertAdapter.ToBoolean(row["DH4_3Completed"]);

                        // Both dates start as null so that, unless the branch below fills them,
                        // they are saved as null.
                        dh.ArchiveDate = null;
                        dh.RescheduleDate = null;

                        // This branch runs only when the row was imported because ImportAllSurveys
                        // is true and its component was not updated. Only then are the stored
                        // archive and reschedule dates carried over from the row.
                        if (componentUpdated == false)
                        {
                            // Any failure here is swallowed so the row still imports. If
                            // ArchiveDate reads but RescheduleDate throws, ArchiveDate keeps its
                            // value and RescheduleDate stays null.
                            try
                            {
                                dh.ArchiveDate = ConvertAdapter.ToNullableDateTime(row["ArchiveDate"]);
                                dh.RescheduleDate = ConvertAdapter.ToNullableDateTime(row["RescheduleDate"]);
                            }
                            catch {};
                        }

                        Business_Objects.DecentHomesBusObj dhBusObj = new Business_Objects.DecentHomesBusObj();
                        // The calculation returns the object that is saved, so it must run after
                        // all fields are mapped and before the insert or update below.
                        dh = dhBusObj.CalculateDecentHomes(dh, server, false);

                        Transfer_Objects.History his = new Transfer_Objects.History();
                        // The existing record is read before writing because the history entry
                        // below compares this old state with the new one. A null result means the
                        // property has no Decent Homes record yet.
                        Transfer_Objects.DecentHomes current = dhDao.SelectDecentHomes(dh.PropertyCode, server);
                        if (current == null)
                        {
                            dhDao.CreateDecentHomes(dh, server);
                            his.Action = "Append";
                            his.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "New Decent Homes";
                        }
                        else
                        {
                            // The update keeps the property code of the stored record.
                            dh.PropertyCode = current.PropertyCode;
                            dhDao.UpdateDecentHomes(dh, server);
                            his.Action = "Update";
                            his.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "Edit Decent Homes";
                        }

                        his.TableName = "Surveys - Decent Homes 2";
                        his.UPRN = UPRN;
                        // The address is looked up after the save using the resolved property
                        // code.
                        his.Address = addDao.GetAddress(dh.PropertyCode, server);
                        his.RecordDescription = string.Empty;
                        // Records the differences between the old and new records. On an insert,
                        // current is null here.
                        his.GetChangesDecentHomes(current, dh);

                        HistoryDao h = new HistoryDao();
                        h.CreateHistory(his, server);

                        // Reuses current for the history-table record. The main record's old state
                        // is no longer needed once the history entry above is written.
                        current = dhHistoryDao.SelectDecentHomes(dh.PropertyCode, server);
                        if (current == null)
                        {
                            dhHistoryDao.CreateDecentHomes(dh, server);
                        }
                        else
                        {
                            dhHistoryDao.UpdateDecentHomes(dh, server);
                        }

                        // A row whose Updated flag converts to false still goes through the full
                        // save and history steps above. It also adds a "Not Updated" attribute to
                        // the transmission log for that property.
                        if (dh.Updated == false)
                        {
                            Transfer_Objects.TransmissionLogAttribute tla = new Transfer_Objects.TransmissionLogAttribute();
                            tla.Attribute = "Decent Homes Assessment";
                            tla.ErrorDescription = "Not Updated";
                            tla.Order = 2;
                            tla.PropertyCode = dh.PropertyCode;
                            tla.Type = "Decent Homes";

                            TransmissionLogDao tlaDao = new TransmissionLogDao();
                            tlaDao.CreateTransmissionLogAttribute(tla, server);
                        }
                    }
                    
                }
            }
            catch (Exception err)
            {
                // Every failure, whether from a DAO, a conversion or the calculation, is wrapped
                // in one general message. The original exception is kept as the inner exception,
                // so the cause of the failure can still be found there.
                throw new Exception("Unable to import Decent Homes data.", err);
            }
            finally
            {
                ce.Dispose();
            }
        }

        #endregion
    }
}

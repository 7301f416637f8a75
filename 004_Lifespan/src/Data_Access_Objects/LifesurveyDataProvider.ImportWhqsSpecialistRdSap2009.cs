/*
 * Copies three kinds of survey data from in-memory tables (WHQSTable, SpecialistSurveysTable and
 * RdSAP2009Table) into the SQL Server database passed in as server. Each routine walks its table
 * row by row and skips a row unless ImportAllSurveys is set or SurveyComponentWasUpdated reports a
 * change for that row's local PropertyCode. For each row it keeps, it maps the survey key to the
 * server's property code through AddressDao, then inserts or updates depending on whether a record
 * already exists for that property. The WHQS import runs business calculations before saving and
 * logs properties whose Updated flag is false. The specialist import filters rows against two
 * lookup tables and calls MakeSpecialistSurveysConsistent when the property changes between kept
 * rows. The RdSAP2009 import saves the main record, then deletes and rebuilds its derived tables,
 * wraps any failure with a routine-specific message, and disposes a local SQL CE connection in
 * finally.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using RdSAP2009;

namespace Lifespan.Data_Access_Objects
{
    /// <summary >
    /// This class is used to import Lifesurvey survey information
    /// </summary >
    public partial class LifesurveyDataProvider
    {
        /// <summary>
        /// Builds one Whqs transfer object per kept row of WHQSTable, lets WhqsBusObj expand and
        /// assess it, and then creates or updates the server record for that property. Existence is
        /// keyed on property code only. If the local table holds two rows that map to the same
        /// property, the first creates the record and the second finds it and takes the update
        /// path.
        /// </summary>
        private void ImportWelshHousing(SQLServer server)
        {
            // Created before the try so that the finally block can dispose it on every exit. If
            // this constructor throws, the exception escapes unwrapped, because it is outside the
            // try.
            var exportDataServer = new SQLCeServer
                                    (
                                    String.Format("Data Source={0}", 
                                        Path.Combine(LocalPath, "surveys.sdf"))
                                    );
            // A single DAO instance of each kind is created here and reused for every row in the
            // loop, rather than one per row.
            var addressDao = new AddressDao();
            var whqsDao = new WHQSDao();
            // Declared outside the loop and overwritten for each row. It holds the key from the
            // local table, which is translated to the server's property code further down.
            string uprn = String.Empty;

            // Sets the headline message before the per-row progress is reset, so the user sees
            // which import stage is running.
            UpdateOverallProgress("Importing Welsh Housing Quality Standards", true);

            // Any exception thrown inside the loop, from a conversion, a DAO or the business
            // object, ends the whole import at that row. The exception is rethrown wrapped, so
            // later rows are not processed.
            try
            {
                //get data
                var data = WHQSTable;
                //populate progress
                ResetProgress(data.Rows.Count, 1);

                //loop through each of the properties to be updated
                for (int i = 0; i < data.Rows.Count; i++)
                {
                    //update progress
                    UpdateProgress(String.Format("Importing {0} / {1}", (i + 1), data.Rows.Count), true);
                    //get row
                    DataRow row = data.Rows[i];
                    //set master key
                    uprn = row["UPRN"].ToString();
                    //check if needs updating
                    bool needsUpdating = SurveyComponentWasUpdated(data, Convert.ToInt32(row["PropertyCode"]));
                    //only import if component was updated or import all surveys is specified
                    if (ImportAllSurveys || needsUpdating)
                    {
                        //create whqs
                        var whqs = new Transfer_Objects.Whqs();

                        //propertycode
                        whqs.PropertyCode = addressDao.GetPropertyCode(uprn, server);
                        // The header fields pass through ConvertAdapter to become typed values
                        // (bool, nullable DateTime or string). The R-numbered answer fields
                        // further down are not converted in the same way.
                        whqs.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
                        whqs.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
                        whqs.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
                        whqs.Comments = ConvertAdapter.ToString(row["Comments"]);
                        whqs.CompliantOverride = ConvertAdapter.ToBoolean(row["CompliantOverride"]);
                        whqs.CompliantOverrideReason = ConvertAdapter.ToString(row["CompliantOverrideReason"]);
                        // The answer fields are assigned the raw column object with no conversion.
                        // Whatever the local table holds, including DBNull.Value for an empty
                        // cell, reaches the Whqs object unchanged. Any typing is therefore done by
                        // the receiving properties or by the business object called later.
                        whqs.R1_1 = row["R1_1"];
                        whqs.R1_2 = row["R1_2"];
                        whqs.R1_3 = row["R1_3"];
                        whqs.R1_4 = row["R1_4"];
                        whqs.R1_5 = row["R1_5"];
                        whqs.R1_6 = row["R1_6"];
                        whqs.R1_7 = row["R1_7"];
                        whqs.R1_8 = row["R1_8"];
                        whqs.R1_9 = row["R1_9"];
                        whqs.R1_10 = row["R1_10"];
                        whqs.R2_1 = row["R2_1"];
                        whqs.R2_2 = row["R2_2"];
                        whqs.R2_3 = row["R2_3"];
                        whqs.R2_4 = row["R2_4"];
                        whqs.R2_5 = row["R2_5"];
                        whqs.R2_6 = row["R2_6"];
                        whqs.R2_7 = row["R2_7"];
                        whqs.R2_7a = row["R2_7a"];
                        whqs.R2_8 = row["R2_8"];
                        whqs.R2_9 = row["R2_9"];
                        whqs.R2_10 = row["R2_10"];
                        whqs.R2_11 = row["R2_11"];
                        whqs.R2_12 = row["R2_12"];
                        whqs.R2_13 = row["R2_13"];
                        whqs.R2_14 = row["R2_14"];
                        whqs.R2_15 = row["R2_15"];
                        whqs.R2_16 = row["R2_16"];
                        whqs.R2_17 = row["R2_17"];
                        whqs.R3_1 = row["R3_1"];
                        whqs.R3_2 = row["R3_2"];
                        whqs.R3_3 = row["R3_3"];
                        whqs.R3_4 = row["R3_4"];
                        whqs.R3_5 = row["R3_5"];
                        whqs.R3_6 = row["R3_6"];
                        whqs.R3_7 = row["R3_7"];
                        whqs.R3_8 = row["R3_8"];
                        whqs.R3_9 = row["R3_9"];
                        whqs.R3_10 = row["R3_10"];
                        whqs.R3_10a = row["R3_10a"];
                        whqs.R4_1 = row["R4_1"];
                        whqs.R4_2 = row["R4_2"];
                        whqs.R4_3 = row["R4_3"];
                        whqs.R4_4 = row["R4_4"];
                        whqs.R4_5 = row["R4_5"];
                        whqs.R4_6 = row["R4_6"];
                        whqs.R4_7 = row["R4_7"];
                        whqs.R4_8 = row["R4_8"];
                        whqs.R4_9 = row["R4_9"];
                        whqs.R4_10 = row["R4_10"];
                        whqs.R4_11 = row["R4_11"];
                        whqs.R5_1 = row["R5_1"];
                        whqs.R6_1 = row["R6_1"];
                        whqs.R6_2 = row["R6_2"];
                        whqs.R6_3 = row["R6_3"];
                        whqs.R6_4 = row["R6_4"];
                        whqs.R6_5 = row["R6_5"];
                        whqs.R6_6 = row["R6_6"];
                        whqs.R6_7 = row["R6_7"];
                        whqs.R6_8 = row["R6_8"];
                        whqs.R7_1 = row["R7_1"];
                        whqs.R7_2 = row["R7_2"];
                        whqs.R7_3 = row["R7_3"];
                        whqs.R7_4 = row["R7_4"];
                        whqs.R7_5 = row["R7_5"];
                        whqs.R7_6 = row["R7_6"];
                        whqs.R7_7 = row["R7_7"];
                        whqs.R7_8 = row["R7_8"];
                        whqs.R7_9 = row["R7_9"];
                        // Each cost column is converted to a string through ConvertAdapter; this
                        // method parses no numbers. The set of R-codes here matches the answer
                        // list above one for one, from R1_1 to R7_9, including the R2_7a and
                        // R3_10a variants.
                        whqs.R1_1Cost = ConvertAdapter.ToString(row["R1_1Cost"]);
                        whqs.R1_2Cost = ConvertAdapter.ToString(row["R1_2Cost"]);
                        whqs.R1_3Cost = ConvertAdapter.ToString(row["R1_3Cost"]);
                        whqs.R1_4Cost = ConvertAdapter.ToString(row["R1_4Cost"]);
                        whqs.R1_5Cost = ConvertAdapter.ToString(row["R1_5Cost"]);
                        whqs.R1_6Cost = ConvertAdapter.ToString(row["R1_6Cost"]);
                        whqs.R1_7Cost = ConvertAdapter.ToString(row["R1_7Cost"]);
                        whqs.R1_8Cost = ConvertAdapter.ToString(row["R1_8Cost"]);
                        whqs.R1_9Cost = ConvertAdapter.ToString(row["R1_9Cost"]);
                        whqs.R1_10Cost = ConvertAdapter.ToString(row["R1_10Cost"]);
                        whqs.R2_1Cost = ConvertAdapter.ToString(row["R2_1Cost"]);
                        whqs.R2_2Cost = ConvertAdapter.ToString(row["R2_2Cost"]);
                        whqs.R2_3Cost = ConvertAdapter.ToString(row["R2_3Cost"]);
                        whqs.R2_4Cost = ConvertAdapter.ToString(row["R2_4Cost"]);
                        whqs.R2_5Cost = ConvertAdapter.ToString(row["R2_5Cost"]);
                        whqs.R2_6Cost = ConvertAdapter.ToString(row["R2_6Cost"]);
                        whqs.R2_7Cost = ConvertAdapter.ToString(row["R2_7Cost"]);
                        whqs.R2_7aCost = ConvertAdapter.ToString(row["R2_7aCost"]);
                        whqs.R2_8Cost = ConvertAdapter.ToString(row["R2_8Cost"]);
                        whqs.R2_9Cost = ConvertAdapter.ToString(row["R2_9Cost"]);
                        whqs.R2_10Cost = ConvertAdapter.ToString(row["R2_10Cost"]);
                        whqs.R2_11Cost = ConvertAdapter.ToString(row["R2_11Cost"]);
                        whqs.R2_12Cost = ConvertAdapter.ToString(row["R2_12Cost"]);
                        whqs.R2_13Cost = ConvertAdapter.ToString(row["R2_13Cost"]);
                        whqs.R2_14Cost = ConvertAdapter.ToString(row["R2_14Cost"]);
                        whqs.R2_15Cost = ConvertAdapter.ToString(row["R2_15Cost"]);
                        whqs.R2_16Cost = ConvertAdapter.ToString(row["R2_16Cost"]);
                        whqs.R2_17Cost = ConvertAdapter.ToString(row["R2_17Cost"]);
                        whqs.R3_1Cost = ConvertAdapter.ToString(row["R3_1Cost"]);
                        whqs.R3_2Cost = ConvertAdapter.ToString(row["R3_2Cost"]);
                        whqs.R3_3Cost = ConvertAdapter.ToString(row["R3_3Cost"]);
                        whqs.R3_4Cost = ConvertAdapter.ToString(row["R3_4Cost"]);
                        whqs.R3_5Cost = ConvertAdapter.ToString(row["R3_5Cost"]);
                        whqs.R3_6Cost = ConvertAdapter.ToString(row["R3_6Cost"]);
                        whqs.R3_7Cost = ConvertAdapter.ToString(row["R3_7Cost"]);
                        whqs.R3_8Cost = ConvertAdapter.ToString(row["R3_8Cost"]);
                        whqs.R3_9Cost = ConvertAdapter.ToString(row["R3_9Cost"]);
                        whqs.R3_10Cost = ConvertAdapter.ToString(row["R3_10Cost"]);
                        whqs.R3_10aCost = ConvertAdapter.ToString(row["R3_10aCost"]);
                        whqs.R4_1Cost = ConvertAdapter.ToString(row["R4_1Cost"]);
                        whqs.R4_2Cost = ConvertAdapter.ToString(row["R4_2Cost"]);
                        whqs.R4_3Cost = ConvertAdapter.ToString(row["R4_3Cost"]);
                        whqs.R4_4Cost = ConvertAdapter.ToString(row["R4_4Cost"]);
                        whqs.R4_5Cost = ConvertAdapter.ToString(row["R4_5Cost"]);
                        whqs.R4_6Cost = ConvertAdapter.ToString(row["R4_6Cost"]);
                        whqs.R4_7Cost = ConvertAdapter.ToString(row["R4_7Cost"]);
                        whqs.R4_8Cost = ConvertAdapter.ToString(row["R4_8Cost"]);
                        whqs.R4_9Cost = ConvertAdapter.ToString(row["R4_9Cost"]);
                        whqs.R4_10Cost = ConvertAdapter.ToString(row["R4_10Cost"]);
                        whqs.R4_11Cost = ConvertAdapter.ToString(row["R4_11Cost"]);
                        whqs.R5_1Cost = ConvertAdapter.ToString(row["R5_1Cost"]);
                        whqs.R6_1Cost = ConvertAdapter.ToString(row["R6_1Cost"]);
                        whqs.R6_2Cost = ConvertAdapter.ToString(row["R6_2Cost"]);
                        whqs.R6_3Cost = ConvertAdapter.ToString(row["R6_3Cost"]);
                        whqs.R6_4Cost = ConvertAdapter.ToString(row["R6_4Cost"]);
                        whqs.R6_5Cost = ConvertAdapter.ToString(row["R6_5Cost"]);
                        whqs.R6_6Cost = ConvertAdapter.ToString(row["R6_6Cost"]);
                        whqs.R6_7Cost = ConvertAdapter.ToString(row["R6_7Cost"]);
                        whqs.R6_8Cost = ConvertAdapter.ToString(row["R6_8Cost"]);
                        whqs.R7_1Cost = ConvertAdapter.ToString(row["R7_1Cost"]);
                        whqs.R7_2Cost = ConvertAdapter.ToString(row["R7_2Cost"]);
                        whqs.R7_3Cost = ConvertAdapter.ToString(row["R7_3Cost"]);
                        whqs.R7_4Cost = ConvertAdapter.ToString(row["R7_4Cost"]);
                        whqs.R7_5Cost = ConvertAdapter.ToString(row["R7_5Cost"]);
                        whqs.R7_6Cost = ConvertAdapter.ToString(row["R7_6Cost"]);
                        whqs.R7_7Cost = ConvertAdapter.ToString(row["R7_7Cost"]);
                        whqs.R7_8Cost = ConvertAdapter.ToString(row["R7_8Cost"]);
                        whqs.R7_9Cost = ConvertAdapter.ToString(row["R7_9Cost"]);
                        // Every per-item override flag is set to false for each imported row,
                        // whatever the local survey holds. An assessment is therefore built
                        // without item overrides, unless ExpandLifesurveyToLifespan or
                        // CalculateWhqsAssessment sets them afterwards.
                        whqs.R1_1Override = false;
                        whqs.R1_2Override = false;
                        whqs.R1_3Override = false;
                        whqs.R1_4Override = false;
                        whqs.R1_5Override = false;
                        whqs.R1_6Override = false;
                        whqs.R1_7Override = false;
                        whqs.R1_8Override = false;
                        whqs.R1_9Override = false;
                        whqs.R1_10Override = false;
                        whqs.R2_1Override = false;
                        whqs.R2_2Override = false;
                        whqs.R2_3Override = false;
                        whqs.R2_4Override = false;
                        whqs.R2_5Override = false;
                        whqs.R2_6Override = false;
                        whqs.R2_7Override = false;
                        whqs.R2_7aOverride = false;
                        whqs.R2_8Override = false;
                        whqs.R2_9Override = false;
                        whqs.R2_10Override = false;
                        whqs.R2_11Override = false;
                        whqs.R2_12Override = false;
                        whqs.R2_13Override = false;
                        whqs.R2_14Override = false;
                        whqs.R2_15Override = false;
                        whqs.R2_16Override = false;
                        whqs.R2_17Override = false;
                        whqs.R3_1Override = false;
                        whqs.R3_2Override = false;
                        whqs.R3_3Override = false;
                        whqs.R3_4Override = false;
                        whqs.R3_5Override = false;
                        whqs.R3_6Override = false;
                        whqs.R3_7Override = false;
                        whqs.R3_8Override = false;
                        whqs.R3_9Override = false;
                        whqs.R3_10Override = false;
                        whqs.R3_10aOverride = false;
                        whqs.R4_1Override = false;
                        whqs.R4_2Override = false;
                        whqs.R4_3Override = false;
                        whqs.R4_4Override = false;
                        whqs.R4_5Override = false;
                        whqs.R4_6Override = false;
                        whqs.R4_7Override = false;
                        whqs.R4_8Override = false;
                        whqs.R4_9Override = false;
                        whqs.R4_10Override = false;
                        whqs.R4_11Override = false;
                        whqs.R5_1Override = false;
                        whqs.R6_1Override = false;
                        whqs.R6_2Override = false;
                        whqs.R6_3Override = false;
                        whqs.R6_4Override = false;
                        whqs.R6_5Override = false;
                        whqs.R6_6Override = false;
                        whqs.R6_7Override = false;
                        whqs.R6_8Override = false;
                        whqs.R7_1Override = false;
                        whqs.R7_2Override = false;
                        whqs.R7_3Override = false;
                        whqs.R7_4Override = false;
                        whqs.R7_5Override = false;
                        whqs.R7_6Override = false;
                        whqs.R7_7Override = false;
                        whqs.R7_8Override = false;
                        whqs.R7_9Override = false;
                        // The class values are read as strings for the same R-code list. Together
                        // with the answer and cost fields, they give the business object a
                        // complete item set to work from.
                        whqs.R1_1Class = ConvertAdapter.ToString(row["R1_1Class"]);
                        whqs.R1_2Class = ConvertAdapter.ToString(row["R1_2Class"]);
                        whqs.R1_3Class = ConvertAdapter.ToString(row["R1_3Class"]);
                        whqs.R1_4Class = ConvertAdapter.ToString(row["R1_4Class"]);
                        whqs.R1_5Class = ConvertAdapter.ToString(row["R1_5Class"]);
                        whqs.R1_6Class = ConvertAdapter.ToString(row["R1_6Class"]);
                        whqs.R1_7Class = ConvertAdapter.ToString(row["R1_7Class"]);
                        whqs.R1_8Class = ConvertAdapter.ToString(row["R1_8Class"]);
                        whqs.R1_9Class = ConvertAdapter.ToString(row["R1_9Class"]);
                        whqs.R1_10Class = ConvertAdapter.ToString(row["R1_10Class"]);
                        whqs.R2_1Class = ConvertAdapter.ToString(row["R2_1Class"]);
                        whqs.R2_2Class = ConvertAdapter.ToString(row["R2_2Class"]);
                        whqs.R2_3Class = ConvertAdapter.ToString(row["R2_3Class"]);
                        whqs.R2_4Class = ConvertAdapter.ToString(row["R2_4Class"]);
                        whqs.R2_5Class = ConvertAdapter.ToString(row["R2_5Class"]);
                        whqs.R2_6Class = ConvertAdapter.ToString(row["R2_6Class"]);
                        whqs.R2_7Class = ConvertAdapter.ToString(row["R2_7Class"]);
                        whqs.R2_7aClass = ConvertAdapter.ToString(row["R2_7aClass"]);
                        whqs.R2_8Class = ConvertAdapter.ToString(row["R2_8Class"]);
                        whqs.R2_9Class = ConvertAdapter.ToString(row["R2_9Class"]);
                        whqs.R2_10Class = ConvertAdapter.ToString(row["R2_10Class"]);
                        whqs.R2_11Class = ConvertAdapter.ToString(row["R2_11Class"]);
                        whqs.R2_12Class = ConvertAdapter.ToString(row["R2_12Class"]);
                        whqs.R2_13Class = ConvertAdapter.ToString(row["R2_13Class"]);
                        whqs.R2_14Class = ConvertAdapter.ToString(row["R2_14Class"]);
                        whqs.R2_15Class = ConvertAdapter.ToString(row["R2_15Class"]);
                        whqs.R2_16Class = ConvertAdapter.ToString(row["R2_16Class"]);
                        whqs.R2_17Class = ConvertAdapter.ToString(row["R2_17Class"]);
                        whqs.R3_1Class = ConvertAdapter.ToString(row["R3_1Class"]);
                        whqs.R3_2Class = ConvertAdapter.ToString(row["R3_2Class"]);
                        whqs.R3_3Class = ConvertAdapter.ToString(row["R3_3Class"]);
                        whqs.R3_4Class = ConvertAdapter.ToString(row["R3_4Class"]);
                        whqs.R3_5Class = ConvertAdapter.ToString(row["R3_5Class"]);
                        whqs.R3_6Class = ConvertAdapter.ToString(row["R3_6Class"]);
                        whqs.R3_7Class = ConvertAdapter.ToString(row["R3_7Class"]);
                        whqs.R3_8Class = ConvertAdapter.ToString(row["R3_8Class"]);
                        whqs.R3_9Class = ConvertAdapter.ToString(row["R3_9Class"]);
                        whqs.R3_10Class = ConvertAdapter.ToString(row["R3_10Class"]);
                        whqs.R3_10aClass = ConvertAdapter.ToString(row["R3_10aClass"]);
                        whqs.R4_1Class = ConvertAdapter.ToString(row["R4_1Class"]);
                        whqs.R4_2Class = ConvertAdapter.ToString(row["R4_2Class"]);
                        whqs.R4_3Class = ConvertAdapter.ToString(row["R4_3Class"]);
                        whqs.R4_4Class = ConvertAdapter.ToString(row["R4_4Class"]);
                        whqs.R4_5Class = ConvertAdapter.ToString(row["R4_5Class"]);
                        whqs.R4_6Class = ConvertAdapter.ToString(row["R4_6Class"]);
                        whqs.R4_7Class = ConvertAdapter.ToString(row["R4_7Class"]);
                        whqs.R4_8Class = ConvertAdapter.ToString(row["R4_8Class"]);
                        whqs.R4_9Class = ConvertAdapter.ToString(row["R4_9Class"]);
                        whqs.R4_10Class = ConvertAdapter.ToString(row["R4_10Class"]);
                        whqs.R4_11Class = ConvertAdapter.ToString(row["R4_11Class"]);
                        whqs.R5_1Class = ConvertAdapter.ToString(row["R5_1Class"]);
                        whqs.R6_1Class = ConvertAdapter.ToString(row["R6_1Class"]);
                        whqs.R6_2Class = ConvertAdapter.ToString(row["R6_2Class"]);
                        whqs.R6_3Class = ConvertAdapter.ToString(row["R6_3Class"]);
                        whqs.R6_4Class = ConvertAdapter.ToString(row["R6_4Class"]);
                        whqs.R6_5Class = ConvertAdapter.ToString(row["R6_5Class"]);
                        whqs.R6_6Class = ConvertAdapter.ToString(row["R6_6Class"]);
                        whqs.R6_7Class = ConvertAdapter.ToString(row["R6_7Class"]);
                        whqs.R6_8Class = ConvertAdapter.ToString(row["R6_8Class"]);
                        whqs.R7_1Class = ConvertAdapter.ToString(row["R7_1Class"]);
                        whqs.R7_2Class = ConvertAdapter.ToString(row["R7_2Class"]);
                        whqs.R7_3Class = ConvertAdapter.ToString(row["R7_3Class"]);
                        whqs.R7_4Class = ConvertAdapter.ToString(row["R7_4Class"]);
                        whqs.R7_5Class = ConvertAdapter.ToString(row["R7_5Class"]);
                        whqs.R7_6Class = ConvertAdapter.ToString(row["R7_6Class"]);
                        whqs.R7_7Class = ConvertAdapter.ToString(row["R7_7Class"]);
                        whqs.R7_8Class = ConvertAdapter.ToString(row["R7_8Class"]);
                        whqs.R7_9Class = ConvertAdapter.ToString(row["R7_9Class"]);

                        //this is important as it computes the figures
                        var whqsBusObj = new WhqsBusObj();
                        // The returned object replaces whqs, so anything the expansion changes or
                        // creates is what gets assessed and saved. It must run after every field
                        // above is filled, because it works on the values already assigned.
                        whqs = whqsBusObj.ExpandLifesurveyToLifespan(whqs, server);

                        //check if exists
                        Whqs existing = whqsDao.SelectWhqs(whqs.PropertyCode, server);

                        //check if update
                        if (existing == null)
                        {
                            // No record exists for this property yet, so the assessment runs with
                            // its flag set to true before the insert. The object it returns is the
                            // one passed to CreateWhqs.
                            whqs = whqsBusObj.CalculateWhqsAssessment(whqs, server, true);
                            // Inserts the assessed record. Any later row mapping to the same
                            // property code will find this record and take the update path
                            // instead.
                            whqsDao.CreateWhqs(whqs, server);
                        }
                        else
                        {
                            // A record already exists, so the assessment runs with its flag set to
                            // false. The returned object then overwrites that record through
                            // UpdateWhqs.
                            whqs = whqsBusObj.CalculateWhqsAssessment(whqs, server, false);
                            // Overwrites the stored assessment for this property code with the
                            // newly calculated one.
                            whqsDao.UpdateWhqs(whqs, server);
                        }
                        //check if updating
                        if (!whqs.Updated)
                        {
                            // This check runs after the save and reads Updated from the object
                            // returned by CalculateWhqsAssessment. The record is therefore stored
                            // whether or not the flag is set, and only a log entry is added when
                            // it is false.
                            var transmissionLogAttribute = new TransmissionLogAttribute();
                            transmissionLogAttribute.Attribute = "Welsh Housing Quality Standard Assessment";
                            transmissionLogAttribute.ErrorDescription = "Not Updated";
                            // Order is a fixed 3 for this entry. Neither of the other two imports
                            // in this class writes a transmission log entry.
                            transmissionLogAttribute.Order = 3;
                            transmissionLogAttribute.PropertyCode = whqs.PropertyCode;
                            transmissionLogAttribute.Type = "Welsh Housing Quality Standard";
                            var transmissionLogDao = new TransmissionLogDao();
                            // One log row is written per not-updated property on each run.
                            // Repeated imports of the same data add a fresh entry each time.
                            transmissionLogDao.CreateTransmissionLogAttribute(transmissionLogAttribute, server);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The original exception is kept as InnerException. Callers see a single message
                // for this stage, whichever row or call failed.
                throw new Exception("Unable to import Welsh Housing Quality Standard data.", ex);
            }
            finally
            {
                //dispose of local database connection
                exportDataServer.Dispose();
            }
        }

        /// <summary>
        /// Saves kept rows of SpecialistSurveysTable as SpecialistSurvey records keyed by property
        /// code, problem and specialist. Only rows whose Problem and Specialist text both appear in
        /// the server's lookup tables are saved. Before the first saved row of each new property,
        /// MakeSpecialistSurveysConsistent is run for that property.
        /// </summary>
        private void ImportSpecialistSurveys(SQLServer server)
        {
            // Opened on the same local surveys file as the WHQS import, and disposed in finally
            // whatever the outcome.
            var exportDataServer = new SQLCeServer
                                    (
                                    String.Format("Data Source={0}", 
                                        Path.Combine(LocalPath, "surveys.sdf"))
                                    );
            // Both DAOs are created once and reused for every row.
            AddressDao addressDao = new AddressDao();
            SpecialistSurveyDao specialistSurveyDao = new SpecialistSurveyDao();
            // Holds the current row's local key. GetPropertyCode translates it to the server code
            // for each kept row.
            string uprn = String.Empty;
            //used to keep track of property; if new property then must make specialist survey consistent
            int oldPropertyCode = -1;
        
            // Headline progress message for this stage. Per-row progress is reset once the table
            // row count is known.
            UpdateOverallProgress("Importing Specialist Surveys", true);
           
            // The two lookup queries also sit inside this try, so a failure reading either lookup
            // table is reported with the same wrapped message as a row failure.
            try
            {
                //get data
                var data = SpecialistSurveysTable;
                //get problems
                DataTable problems = server.GetDataTable(
                    "select [Problem] from [Lookup - Specialist Surveys - 1]");
                //get specialists
                DataTable specialists = server.GetDataTable(
                    "select [Specialist] from [Lookup - Specialist Surveys - 2]");

                //populate progress
                ResetProgress(data.Rows.Count, 1);
                //loop through each of the properties to be updated
                for (int i = 0; i < data.Rows.Count; i++)
                {
                    // Shows a 1-based counter. For example, the third of 40 rows displays
                    // "Importing 3 / 40", and skipped rows still advance the counter.
                    UpdateProgress(String.Format("Importing {0} / {1}", (i + 1), data.Rows.Count), true);
                    //get row
                    DataRow row = data.Rows[i];

                    //set master key
                    uprn = row["UPRN"].ToString();
                    
                    //check if needs updating
                    bool needsUpdating = SurveyComponentWasUpdated(data, Convert.ToInt32(row["PropertyCode"]));
                    //only import if component was updated or import all surveys is specified
                    if (ImportAllSurveys || needsUpdating)
                    {
                        //get propertycode
                        int propertyCode = addressDao.GetPropertyCode(uprn, server);
                        //check if new property
                        if (oldPropertyCode != propertyCode)
                        {
                            // Runs when the server property code differs from the previous kept
                            // row's code. This relies on rows for one property being adjacent:
                            // codes A, A, B, A trigger calls for A, B and A, three in total. Both
                            // the server code and the local PropertyCode are passed in.
                            MakeSpecialistSurveysConsistent(data,
                                                            propertyCode,
                                                            Convert.ToInt32(row["PropertyCode"]),
                                                            server);
                        }
                        // Updated after the consistency call, so the next row with the same
                        // property code skips that call.
                        oldPropertyCode = propertyCode;
                        //check problems exist
                        if (problems.Select("Problem = '" + SqlHelpers.SafeSqlLiteral(row["Problem"].ToString()) +
                                            "'").Length > 0
                            && specialists.Select(
                                   "Specialist = '" + SqlHelpers.SafeSqlLiteral(row["Specialist"].ToString()) + "'").
                                   Length > 0)
                        {
                            //create new specialist survey
                            var specialistSurvey = new SpecialistSurvey();

                            //fill object
                            specialistSurvey.PropertyCode = propertyCode;
                            // Reaching here means the row's Problem and Specialist text each
                            // matched at least one lookup entry. SafeSqlLiteral escapes the values
                            // for the DataTable filter expression. Rows with an unknown problem or
                            // specialist are skipped without any log entry.
                            specialistSurvey.Description = ConvertAdapter.ToString(row["Description"]);
                            specialistSurvey.Problem = ConvertAdapter.ToString(row["Problem"]);
                            specialistSurvey.Specialist = ConvertAdapter.ToString(row["Specialist"]);
                            // Unlike the WHQS import, this import writes no transmission log entry
                            // when Updated is false; the flag is simply stored.
                            specialistSurvey.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
                            specialistSurvey.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
                            // The survey date stays nullable, so an empty local cell is saved as
                            // no date rather than a default value.
                            specialistSurvey.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
                            //check if exists
                            SpecialistSurvey existing = specialistSurveyDao.SelectSpecialistSurvey(
                                specialistSurvey.PropertyCode,
                                specialistSurvey.Problem,
                                specialistSurvey.Specialist,
                                server);
                            //check if update
                            if (existing == null)
                            {
                                
                                // A new combination of property, problem and specialist is
                                // inserted. SpecialistCode is left at the object's default here,
                                // because only the update path copies it.
                                specialistSurveyDao.CreateSpecialistSurvey(specialistSurvey, server);
                            }
                            else
                            {
                                //must transfer specialist code from existing
                                specialistSurvey.SpecialistCode = existing.SpecialistCode;
                                // SpecialistCode is carried over from the stored record before the
                                // update. Without it, the update object would hold the default
                                // code instead of the stored record's code.
                                specialistSurveyDao.UpdateSpecialistSurvey(specialistSurvey, server);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Wraps any failure from the lookups, the consistency call or the DAOs, keeping
                // the original as InnerException.
                throw new Exception("Unable to import Specialist Survey data.", ex);
            }
            finally
            {
                //dispose of local database connection
                exportDataServer.Dispose();
            }
        }

        /// <summary>
        /// Saves each kept RdSAP2009Table row to P_Data_RDSAP, either by create or by update SQL.
        /// It then reads the stored row back, converts it through RdSAP2009Calculations, and
        /// rewrites three reduced-data tables for the property. Finally it updates three sets of
        /// extra fields built from the record read before the save.
        /// </summary>
        private void ImportRdSAP2009(SQLServer server)
        {
            var addressDao = new AddressDao();
            // Opened on lsEPC.sdf rather than the surveys file used by the other two imports, and
            // disposed in finally.
            var survey = new SQLCeServer
                            (
                                String.Format("Data Source={0}", 
                                    Path.Combine(LocalPath, "lsEPC.sdf"))
                            );
            // Used only to build the create and update SQL text for the main record. The static
            // helpers called through SAP2009 need no instance.
            var sap2009 = new SAP2009();
            // Declared outside the try so that the catch can include the statement in its message.
            // It holds only the last create or update statement; the DELETE and INSERT commands
            // below are never assigned to it.
            string sql = string.Empty;

            // Each row runs several separate Execute calls. If one fails partway, the exception
            // ends the loop, and this code does not undo the statements that already ran for that
            // row.
            try
            {
                // Only the overall message and the range are set for this stage; the loop below
                // does not call UpdateProgress per row.
                UpdateOverallProgress("Importing RdSAP2009 Surveys", true);
                //get data
                var data = RdSAP2009Table;
                //populate progress
                ResetProgress(data.Rows.Count, 1);
                //loop through each of the properties to be updated
                for (int i = 0; i < data.Rows.Count; i++)
                {
                    // Unlike the other imports, the server property code here comes from the
                    // HAUPRN column, while the update check still uses the local PropertyCode
                    // column.
                    DataRow row = data.Rows[i];
                    //check if needs updating
                    bool needsUpdating = SurveyComponentWasUpdated(data, Convert.ToInt32(row["PropertyCode"]));
                    //only import if component was updated or import all surveys is specified
                    if (ImportAllSurveys || needsUpdating)
                    {
                        //get propertycode
                        int propertyCode = addressDao.GetPropertyCode(ConvertAdapter.ToString(row["HAUPRN"]), server);
                        // Writes CloneType into the local DataRow before the row is converted, so
                        // RdSAP2009Data_Return sees the index derived from PPCSurveyType. This
                        // also changes the in-memory table itself.
                        row["CloneType"] = SAP2005.GetCloneTypeIndex(row["PPCSurveyType"].ToString());
                        //convert datarow to transfer object
                        SAP2009.RdSAP2009Data rdsap2009Data = SAP2009.RdSAP2009Data_Return(row);
                        //assign propertycode
                        rdsap2009Data.PropertyCode = propertyCode;
                       
                        //check if exists
                        DataRow rdsapVersion2009Data =
                            server.GetDataRow(
                                @"select * from [P_Data_RDSAP] where [PropertyCode]='" + propertyCode + "'");
                        //check if update
                        if (rdsapVersion2009Data == null)
                        {
                            // No P_Data_RDSAP row exists for the property code, so insert SQL is
                            // generated. The property code is compared as a quoted string in the
                            // lookup query.
                            sql = sap2009.CreateRdSAP2009Data_SQL(rdsap2009Data);
                        }
                        else
                        {
                            // A row already exists for the property code, so update SQL is
                            // generated from the same transfer object.
                            sql = sap2009.UpdateRdSAP2009Data_SQL(rdsap2009Data);
                        }
                        // Runs the insert or update before the read-back below, so the converter
                        // works from the values as they are now stored on the server.
                        server.Execute(sql);
                        //creare calcs object
                        var rdsap2009991Calcs = new RdSAP2009Calculations();
                        //get propertycode used to save reduced calcs
                        var readerPropertyCode =
                            server.GetDataReader(
                                @"select * from [P_Data_RDSAP] where [PropertyCode]='" + propertyCode + "'");
                        // Starts as a default object. If the read-back finds no row, it is still
                        // given the property code and inserted into all three reduced tables with
                        // whatever defaults it holds.
                        RdSAP2009.SAP2009.RdSAP2009Data newData = new RdSAP2009.SAP2009.RdSAP2009Data();
                        //check if row exists
                        if (readerPropertyCode.HasRows)
                        {
                            // Advances to the first returned row; only that row is converted,
                            // along with the boiler and ED version and date values taken from the
                            // imported data.
                            readerPropertyCode.Read();
                            //convert to v991 and save
                            rdsap2009991Calcs.ConvertRDSAP2009ToVersion991(ref readerPropertyCode,
                                                                           ref newData,
                                                                           rdsap2009Data.BoilerDatabaseVersion,
                                                                           rdsap2009Data.BoilerDatabaseDate,
                                                                           rdsap2009Data.EDVersion,
                                                                           rdsap2009Data.EDDate);
                        }
                        // Reached on both the found and not-found paths, so the reader is closed
                        // before the DELETE and INSERT commands run on the server.
                        readerPropertyCode.Close();

                        //tidy up tables that may be populated
                        server.Execute(String.Format("DELETE FROM [991 RdSAP2009-P_Data_RDSAP_991_1] WHERE [PropertyCode]='{0}';" +
                                                     "DELETE FROM [991 RdSAP2009-P_Data_RDSAP_991_2] WHERE [PropertyCode]='{0}';" +
                                                     "DELETE FROM [991 RdSAP2009-P_Data_RDSAP_991_3] WHERE [PropertyCode]='{0}';" +
                                                     "DELETE FROM [991 RdSAP2009-P_Improvements_RDSAP] WHERE [PropertyCode]='{0}';",
                                                     propertyCode));

                        //set property code
                        newData.PropertyCode = propertyCode;
                        //save to database
                        string table = "991 RdSAP2009-P_Data_RDSAP_991_1";
                        // The name list and value list for a table are built with the same part
                        // number, 1, 2 or 3, so that the columns and values line up. The DELETE
                        // above keeps each reduced table to the single newly inserted row per
                        // property.
                        string fieldNames = rdsap2009991Calcs.FormatReducedEnergyFieldNames(1);
                        string fieldValues = rdsap2009991Calcs.FormatReducedEnergyFieldValues(newData, 1);
                        server.Execute("INSERT INTO [" + table + "] (" + fieldNames + ") VALUES (" + fieldValues + ")");
                        //save to database
                        table = "991 RdSAP2009-P_Data_RDSAP_991_2";
                        // Second reduced table, built from the same converted object with part
                        // number 2.
                        fieldNames = rdsap2009991Calcs.FormatReducedEnergyFieldNames(2);
                        fieldValues = rdsap2009991Calcs.FormatReducedEnergyFieldValues(newData, 2);
                        server.Execute("INSERT INTO [" + table + "] (" + fieldNames + ") VALUES (" + fieldValues + ")");
                        //save to database
                        table = "991 RdSAP2009-P_Data_RDSAP_991_3";
                        // Third reduced table, built with part number 3. The improvements table
                        // cleared above is not refilled anywhere in this method.
                        fieldNames = rdsap2009991Calcs.FormatReducedEnergyFieldNames(3);
                        fieldValues = rdsap2009991Calcs.FormatReducedEnergyFieldValues(newData, 3);
                        server.Execute("INSERT INTO [" + table + "] (" + fieldNames + ") VALUES (" + fieldValues + ")");

                        // The extra field sets are built from rdsapVersion2009Data, the
                        // P_Data_RDSAP row fetched before the create or update ran. They therefore
                        // reflect the values stored before this import, and for a property
                        // imported for the first time that row is null.
                        var rdSap2009ExtraFieldsDao = new RdSap2009ExtraFieldsDao();
                        //create and populate the save sweeping extra fields transfer objects
                        var saveSweepingExtraFields1 = rdSap2009ExtraFieldsDao.ToRdSap2009DataExtraFields_1(rdsapVersion2009Data);
                        var saveSweepingExtraFields2 = rdSap2009ExtraFieldsDao.ToRdSap2009DataExtraFields_2(rdsapVersion2009Data);
                        // After the third set is built, its CloneType is forced to 2, regardless
                        // of the index written into the local row earlier. The three sets are then
                        // saved together for the property code.
                        var saveSweepingExtraFields3 = rdSap2009ExtraFieldsDao.ToRdSap2009DataExtraFields_3(rdsapVersion2009Data);
                        //set clonetype to 2
                        saveSweepingExtraFields3.CloneType = 2;
                        //call SQL UPDATE 
                        rdSap2009ExtraFieldsDao.UpdateExtraFields
                        (
                            saveSweepingExtraFields1,
                            saveSweepingExtraFields2,
                            saveSweepingExtraFields3,
                            newData.PropertyCode,
                            server
                        );
                    }
                }
            }
            catch (Exception ex)
            {
                // The message embeds the last create or update statement. A failure in a later
                // DELETE, INSERT or extra-field update still shows that earlier statement, and the
                // original exception is kept as InnerException.
                throw new Exception("Unable to import RdSAP2009 survey SQL:\"" + sql + "\"", ex);
            }
            finally
            {
                //dispose of local database connection
                survey.Dispose();
            }
        }
    }
}

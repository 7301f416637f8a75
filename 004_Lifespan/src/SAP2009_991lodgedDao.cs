/*
 * Reads, inserts, updates and deletes a property's row in the [Sap - Lodged] table. Reads also
 * join in the four ratings from the RdSAP 2009 improvements table. Create and update check
 * TransactionType in the RdSAP 2009 data table, where "X" marks an assessment entered by hand. For
 * those properties, and on create also for properties with no data row, ManuallyUpdateRatings
 * copies the lodged ratings into the improvements table with every band set to "X". Each call runs
 * its SQL through the SQLServer passed in, and the CRUD methods rethrow failures as
 * DataAccessException carrying the query text.
 */
namespace Lifespan
{
    using RdSAP2009;
    using Lifespan.Data_Access_Objects;

    using System;
    using System.Data;

    using Lifespan.Common;
 // ConvertAdapter

    using System.Collections.Specialized;
 // ListDictionary
    using System.IO;
// File
    using Aspose.Cells;
    using Lifespan;
    using System.Windows.Forms;



    public class SAP2009_991lodgedDao
    {

        public SAP2009_991lodgedDao()
        {
        }

        /// <summary>
        /// Maps one row to a SAP2005lodged, using ConvertAdapter to convert each column. The eight
        /// lodged columns must be present. The four rating columns are optional.
        /// </summary>
        public SAP2005lodged DataRowToSapLodged(DataRow row)
        {
            SAP2005lodged sapLodged = new SAP2005lodged();

            sapLodged.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
            sapLodged.RRN = ConvertAdapter.ToString(row["RRN"]);
            sapLodged.LodgedDate = ConvertAdapter.ToNullableDateTime(row["LodgedDate"]);
            sapLodged.FirstName = ConvertAdapter.ToString(row["FirstName"]);
            sapLodged.LastName = ConvertAdapter.ToString(row["LastName"]);
            sapLodged.CertificateNumber = ConvertAdapter.ToString(row["CertificateNumber"]);
            sapLodged.SAPVersion = ConvertAdapter.ToString(row["SAPVersion"]);
            sapLodged.AddedByUser = ConvertAdapter.ToBoolean(row["AddedByUser"]);

            // Ratings are read in order inside the try. If one is missing, the catch leaves it and
            // every later rating at its default, while ratings already read stay set. For example,
            // a row with only Current_SAPrating keeps that value and leaves the other three
            // untouched.
            try
            {
                sapLodged.Current_SAPvalue = ConvertAdapter.ToDouble(row["Current_SAPrating"]);
                sapLodged.Potential_SAPvalue = ConvertAdapter.ToDouble(row["Potential_SAPrating"]);
                sapLodged.Current_EIvalue = ConvertAdapter.ToDouble(row["Current_EIrating"]);
                sapLodged.Potential_EIvalue = ConvertAdapter.ToDouble(row["Potential_EIrating"]);
            }
            catch
            {
                // Rating cannot be retrieved, as the database table does not exist
            }

            return sapLodged;
        }

        /// <summary>
        /// Returns null when the property has no lodged row. Otherwise it returns the mapped row.
        /// </summary>
        public SAP2005lodged SelectSapLodged(int PropertyCode, SQLServer server)
        {
            string query;

            // The left outer join still returns the lodged row when the property has no
            // improvements row. In that case the four rating columns come back null.
            query = "select [Sap - Lodged].[PropertyCode],[Sap - Lodged].[RRN],[Sap - Lodged].[LodgedDate],[Sap - Lodged].[FirstName],[Sap - Lodged].[LastName],[Sap - Lodged].[CertificateNumber],[Sap - Lodged].[SAPVersion],[Sap - Lodged].[AddedByUser], [991 RdSAP2009-P_Improvements_RDSAP].[Current_SAPrating], [991 RdSAP2009-P_Improvements_RDSAP].[Potential_SAPrating], [991 RdSAP2009-P_Improvements_RDSAP].[Current_EIrating], [991 RdSAP2009-P_Improvements_RDSAP].[Potential_EIrating] from [Sap - Lodged] left outer join [991 RdSAP2009-P_Improvements_RDSAP] on [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = [Sap - Lodged].[PropertyCode] where [Sap - Lodged].[PropertyCode] = " + PropertyCode + ";";
            try
            {
                DataRow r = server.GetDataRow(query);
                if (r == null)
                {
                    return null;
                }
                else
                {
                    return DataRowToSapLodged(r);
                }
            }
            catch (Exception err)
            {
                throw new DataAccessException(query, err);
            }
        }

        public void CreateSapLodged(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            string query;
            // The insert and SELECT @@IDENTITY run as one batch, so ExecuteScalar returns the
            // identity value produced by this insert.
            query = CreateSAP2005lodged_SQL(SapLodgedIn, server) + " SELECT @@IDENTITY;";

            try
            {
                // The insert runs only when no lodged row exists for the property, so calling
                // Create again does not add a second row. The ratings step below still runs either
                // way.
                DataRow edtmp = server.GetDataRow("select [PropertyCode] from [Sap - Lodged] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                if (edtmp == null)
                {
                    int RetID = ConvertAdapter.ToInt32(server.ExecuteScalar(query));
                }

                DataRow dr2 = server.GetDataRow("select [TransactionType] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // Ratings are written by hand in two cases. One is when no RdSAP data row exists,
                // because ManuallyUpdateRatings then creates one marked "X". The other is when the
                // existing row is already marked "X". Lodged assessments with any other
                // TransactionType keep the ratings already in the improvements table.
                if ((dr2 == null) || (this.AssessmentWasManuallyInserted(SapLodgedIn.PropertyCode, server)))
                {
                    ManuallyUpdateRatings(SapLodgedIn, server);
                }
            }
            catch (Exception err)
            {
                throw new DataAccessException(query, err);
            }
        }




        /// <summary>
        /// Rewrites every lodged column except PropertyCode, which is the key in the WHERE clause.
        /// The rating values on SapLodgedIn are not stored in [Sap - Lodged]. They reach the
        /// database only through ManuallyUpdateRatings.
        /// </summary>
        public void UpdateSapLodged(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            string query;

            query = "update [Sap - Lodged] set [RRN] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.RRN) + "', [LodgedDate] = " + SqlHelpers.ConvertDateSqlString(SapLodgedIn.LodgedDate) + ", [FirstName] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.FirstName) + "', [LastName] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.LastName) + "', [CertificateNumber] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.CertificateNumber) + "', [SAPVersion] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.SAPVersion) + "', [AddedByUser] = " + SqlHelpers.ConvertBooleanToBit(SapLodgedIn.AddedByUser) + " where [PropertyCode] = " + SapLodgedIn.PropertyCode + ";";
            try
            {
                // Unlike create, a property with no RdSAP data row counts as not manual here, so
                // no ratings are written for it. Ratings are written before the lodged row is
                // updated. If that step fails, the lodged row stays unchanged.
                if (this.AssessmentWasManuallyInserted(SapLodgedIn.PropertyCode, server))
                    ManuallyUpdateRatings(SapLodgedIn, server);

                server.Execute(query);
            }
            catch (Exception err)
            {
                throw new DataAccessException(query, err);
            }
        }

        /// <summary>
        /// Removes only the lodged row. RdSAP data and improvements rows for the property stay in
        /// place.
        /// </summary>
        public void DeleteSapLodged(int PropertyCode, SQLServer server)
        {
            string query;

            query = "delete from [Sap - Lodged] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(query);
            }
            catch (Exception err)
            {
                throw new DataAccessException(query, err);
            }
        }

        /// <summary>
        /// Check for X in TransactionType. If found then we didn't lodge this
        /// assessment - it was inserted manually into the database.
        /// </summary>
        public bool AssessmentWasManuallyInserted(int PropertyCode, SQLServer server)
        {
            try
            {
                // A property with no data row returns false, not true.
                DataRow dr = server.GetDataRow("select [TransactionType] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = " + PropertyCode);
                if (dr == null)
                {
                    return false;
                }
                else
                {
                    // The match is exact and case-sensitive, so only an uppercase "X" counts as
                    // manual.
                    if (dr["TransactionType"].ToString() == "X")
                        return true;
                    else
                        return false;
                }
            }
            catch (Exception err)
            {
                // Exceptions leave this method as they are, without being wrapped in
                // DataAccessException. Create and Update wrap them when they call it.
                throw err;
            }
        }

        /// <summary>
        /// Check to see whether the Current_SAPband, etc fields in the improvements table
        /// are all set to X, which indicates the ratings were entered manually.
        /// </summary>
        public bool RatingsWereManuallyUpdated(int PropertyCode, SQLServer server)
        {
            RdSap2009_991ImprovementsLhDao improvDao = new RdSap2009_991ImprovementsLhDao();

            try
            {
                // A missing improvements row means the ratings were not set by hand.
                RdSap2009_991ImprovementsLh dr = improvDao.Selectrdsap2009_991improvementslh(PropertyCode, server);
                if (dr == null)
                {
                    return false;
                }

                // All four bands must equal "X". If any one band holds another value, the method
                // returns false. ManuallyUpdateRatings sets exactly these four bands.
                if ((dr.Current_SAPband == "X") &&
                    (dr.Current_EIband == "X") &&
                    (dr.Potential_SAPband == "X") &&
                    (dr.Potential_EIband == "X"))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception err)
            {
                throw err;
            }
        }

        /// <summary>
        /// Writes the ratings of SapLodgedIn into the improvements table with all
        /// bands set to X, creating the RdSAP 2009 data rows first if the property
        /// has none.
        /// </summary>
        public void ManuallyUpdateRatings(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            RdSAP2009Calculations SAPCalculationClass = new RdSAP2009Calculations();

            try
            {
                string TableName;
                string FieldName;
                string FieldValue;
                int EnergyCode;

                // A null row means the property has no RdSAP 2009 data yet. The three tables are
                // then filled before the improvements row is written.
                DataRow dr = server.GetDataRow("select [EnergyCode] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                if (dr == null)
                {
                    #region Create RdSAP 2009 data rows
                    RdSAP2009.SAP2009.RdSAP2009Data S2009Data_991 = new RdSAP2009.SAP2009.RdSAP2009Data();
                    S2009Data_991.PropertyCode = SapLodgedIn.PropertyCode;
                    // Marking the new row "X" makes AssessmentWasManuallyInserted return true for
                    // this property. Later updates therefore keep sending its ratings through this
                    // method.
                    S2009Data_991.TransactionType = "X";
                    S2009Data_991.SurveyDate = null;
                    S2009Data_991.BoilerDatabaseDate = null;
                    S2009Data_991.EDDate = null;

                    TableName = "991 RdSAP2009-P_Data_RDSAP_991_1";
                    // The calculation class builds the column list and value list for each of the
                    // three data tables, selected by index 1 to 3. All three come from the same
                    // data object, so they share PropertyCode and TransactionType.
                    FieldName = SAPCalculationClass.FormatReducedEnergyFieldNames(1);
                    FieldValue = SAPCalculationClass.FormatReducedEnergyFieldValues(S2009Data_991, 1);
                    server.Execute("INSERT INTO [" + TableName + "] (" + FieldName + ") VALUES (" + FieldValue + ")");

                    TableName = "991 RdSAP2009-P_Data_RDSAP_991_2";
                    FieldName = SAPCalculationClass.FormatReducedEnergyFieldNames(2);
                    FieldValue = SAPCalculationClass.FormatReducedEnergyFieldValues(S2009Data_991, 2);
                    server.Execute("INSERT INTO [" + TableName + "] (" + FieldName + ") VALUES (" + FieldValue + ")");

                    TableName = "991 RdSAP2009-P_Data_RDSAP_991_3";
                    FieldName = SAPCalculationClass.FormatReducedEnergyFieldNames(3);
                    FieldValue = SAPCalculationClass.FormatReducedEnergyFieldValues(S2009Data_991, 3);
                    server.Execute("INSERT INTO [" + TableName + "] (" + FieldName + ") VALUES (" + FieldValue + ")");

                    // Reads the first table back to get the new row's EnergyCode. That value was
                    // never set on the data object, and it is needed for the improvements row.
                    dr = server.GetDataRow("select [EnergyCode] from [991 RdSAP2009-P_Data_RDSAP_991_1] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                    #endregion
                }

                // If the row read back is still null, this line throws. The catch below rethrows
                // the exception.
                EnergyCode = ConvertAdapter.ToInt32(dr["EnergyCode"]);
                string query = @"
select 
    [991 RdSAP2009-P_Improvements_RDSAP].*

from [991 RdSAP2009-P_Improvements_RDSAP]

where [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = " + SapLodgedIn.PropertyCode;
                // Whether an improvements row exists decides between the insert branch and the
                // update branch.
                dr = server.GetDataRow(query);
                if (dr == null)
                {
                    SAP2009Calculations.SAP2009Improvements S2009Improvements_991 = new SAP2009Calculations.SAP2009Improvements();

                    S2009Improvements_991.PropertyCode = SapLodgedIn.PropertyCode;
                    S2009Improvements_991.EnergyCode = EnergyCode;

                    // Math.Round with no MidpointRounding rounds halves to the even number, so
                    // 72.5 becomes 72 and 73.5 becomes 74. The unrounded doubles are kept
                    // separately in the *value fields.
                    S2009Improvements_991.Current_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_SAPvalue, 0));
                    S2009Improvements_991.Potential_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_SAPvalue, 0));
                    S2009Improvements_991.Current_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_EIvalue, 0));
                    S2009Improvements_991.Potential_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_EIvalue, 0));

                    S2009Improvements_991.Current_SAPvalue = SapLodgedIn.Current_SAPvalue;
                    S2009Improvements_991.Potential_SAPvalue = SapLodgedIn.Potential_SAPvalue;
                    S2009Improvements_991.Current_EIvalue = SapLodgedIn.Current_EIvalue;
                    S2009Improvements_991.Potential_EIvalue = SapLodgedIn.Potential_EIvalue;

                    // A band of "X" in all four fields is the pattern RatingsWereManuallyUpdated
                    // tests for.
                    S2009Improvements_991.Current_SAPband = "X";
                    S2009Improvements_991.Potential_SAPband = "X";
                    S2009Improvements_991.Current_EIband = "X";
                    S2009Improvements_991.Potential_EIband = "X";

                    TableName = "991 RdSAP2009-P_Improvements_RDSAP";
                    FieldName = SAPCalculationClass.FormatReducedImprovementFieldNames();
                    FieldValue = SAPCalculationClass.FormatReducedImprovementFieldValues(S2009Improvements_991);
                    server.Execute("INSERT INTO [" + TableName + "] (" + FieldName + ") VALUES (" + FieldValue + ")");
                }
                else
                {
                    // Starting from the existing row keeps the current values of every other
                    // improvement field in the SET clause. Only the ratings, values and bands
                    // below are replaced.
                    SAP2009Calculations.SAP2009Improvements S2009Improvements_991 = Lifespan.Data_Access_Objects.RdSapDataRowReaders.ToSAP2009Improvements(dr);
                    // Rounded the same way as in the insert branch, with halves going to the even
                    // number.
                    S2009Improvements_991.Current_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_SAPvalue, 0));
                    S2009Improvements_991.Potential_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_SAPvalue, 0));
                    S2009Improvements_991.Current_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_EIvalue, 0));
                    S2009Improvements_991.Potential_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_EIvalue, 0));

                    S2009Improvements_991.Current_SAPvalue = SapLodgedIn.Current_SAPvalue;
                    S2009Improvements_991.Potential_SAPvalue = SapLodgedIn.Potential_SAPvalue;
                    S2009Improvements_991.Current_EIvalue = SapLodgedIn.Current_EIvalue;
                    S2009Improvements_991.Potential_EIvalue = SapLodgedIn.Potential_EIvalue;
                    
                    S2009Improvements_991.Current_SAPband = "X";
                    S2009Improvements_991.Potential_SAPband = "X";
                    S2009Improvements_991.Current_EIband = "X";
                    S2009Improvements_991.Potential_EIband = "X";
                    
                    TableName = "991 RdSAP2009-P_Improvements_RDSAP";
                    FieldName = SAPCalculationClass.FormatReducedImprovementFields(S2009Improvements_991);
                    // The WHERE clause matches on PropertyCode alone, so every improvements row
                    // for the property is updated.
                    server.Execute("UPDATE [" + TableName + "] SET " + FieldName + " WHERE PropertyCode = " + SapLodgedIn.PropertyCode);
                }
            }
            catch (Exception err)
            {
                // Rethrown without wrapping. When this runs from Create or Update, their catch
                // wraps it together with the lodged-row query.
                throw err;
            }
        }

        public string CreateSAP2005lodged_SQL(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            return "insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [FirstName], [LastName], [CertificateNumber], [SAPVersion], [AddedByUser] ) values (" + SapLodgedIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.RRN) + "', " + SqlHelpers.ConvertDateSqlString(SapLodgedIn.LodgedDate) + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.FirstName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.LastName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.CertificateNumber) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.SAPVersion) + "', " + SqlHelpers.ConvertBooleanToBit(SapLodgedIn.AddedByUser) + " );";
        }
    }
}

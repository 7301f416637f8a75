/*
 * Defines the SAP2005lodged record for one row of [Sap - Lodged] and a data-access class that
 * reads and writes it against the RdSAP 2005 survey tables. SelectSapLodged joins the lodged row
 * to the improvement-measures table, and DataRowToSapLodged copies the columns into a
 * SAP2005lodged. CreateSapLodged inserts a missing lodged row and then hands the ratings to
 * ManuallyUpdateRatings when the property has no row in the data-reduced table or its
 * TransactionType is "X". UpdateSapLodged does the same only for type "X". ManuallyUpdateRatings
 * adds a placeholder transaction row if needed and creates or updates the improvement row with
 * rounded ratings and "X" bands.
 */
using Lifespan.Common;
using Lifespan.RdSAP2005WS;
using System;
using System.Data;
using System.Linq;

namespace Lifespan
{
    /// <summary>
    /// Извещение по SAP. Модель изображающая запись сделанную в таблице "Sap - Lodged".
    /// </summary>
    public class SAP2005lodged : ICloneable
    {
        /// <summary>
        /// The key in every query of SAP2005lodgedDao and the whole of the hash code.
        /// </summary>
        public int PropertyCode;
        public string RRN;
        /// <summary>
        /// Null when no lodged date is known; both the insert and the update pass it through
        /// ConvertDateSqlString.
        /// </summary>
        public DateTime? LodgedDate;
        public string FirstName;
        public string LastName;
        public string CertificateNumber;
        public string SAPVersion;
        /// <summary>
        /// Written to the database as a bit through ConvertBooleanToBit.
        /// </summary>
        public bool AddedByUser;
        /// <summary>
        /// These four values are filled from the joined rating columns when read, and
        /// ManuallyUpdateRatings rounds them into whole ratings when they are written.
        /// </summary>
        public double Current_SAPvalue;
        public double Potential_SAPvalue;
        public double Current_EIvalue;
        public double Potential_EIvalue;

        public SAP2005lodged()
        {
        }

        /// <summary>
        /// Copies each of the twelve fields; strings are immutable, so sharing them is enough for
        /// an independent copy. A null argument throws NullReferenceException.
        /// </summary>
        public SAP2005lodged(SAP2005lodged o)
        { 
            this.PropertyCode = o.PropertyCode;
            this.RRN = o.RRN;
            this.LodgedDate = o.LodgedDate;
            this.FirstName = o.FirstName;
            this.LastName = o.LastName;
            this.CertificateNumber = o.CertificateNumber;
            this.SAPVersion = o.SAPVersion;
            this.AddedByUser = o.AddedByUser;
            this.Current_SAPvalue = o.Current_SAPvalue;
            this.Potential_SAPvalue = o.Potential_SAPvalue;
            this.Current_EIvalue = o.Current_EIvalue;
            this.Potential_EIvalue = o.Potential_EIvalue;
        }

        /// <summary>
        /// Returns object, so callers must cast the result back to SAP2005lodged.
        /// </summary>
        public object Clone()
        {
            return new SAP2005lodged(this);
        }

        /// <summary>
        /// Compares all twelve fields. A null argument returns false, and an
        /// object of any other type returns false through the failed cast.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            SAP2005lodged other;
            try
            {
                other = (SAP2005lodged)obj;
            }
            catch
            {
                return false;
            }

            if (this.PropertyCode != other.PropertyCode)
            {
                return false;
            }
            // String inequality compares by value, so two null strings count as equal, while null
            // and any non-null text differ.
            if (this.RRN != other.RRN)
            {
                return false;
            }
            // Nullable comparison: two nulls are equal, and a null and a date are not.
            if (this.LodgedDate != other.LodgedDate)
            {
                return false;
            }
            if (this.FirstName != other.FirstName)
            {
                return false;
            }
            if (this.LastName != other.LastName)
            {
                return false;
            }
            if (this.CertificateNumber != other.CertificateNumber)
            {
                return false;
            }
            if (this.SAPVersion != other.SAPVersion)
            {
                return false;
            }
            if (this.AddedByUser != other.AddedByUser)
            {
                return false;
            }
            // The doubles are compared exactly, so 72.0 and 72.0000001 make the records unequal.
            if (this.Current_SAPvalue != other.Current_SAPvalue)
            {
                return false;
            }
            if (this.Potential_SAPvalue != other.Potential_SAPvalue)
            {
                return false;
            }
            if (this.Current_EIvalue != other.Current_EIvalue)
            {
                return false;
            }
            if (this.Potential_EIvalue != other.Potential_EIvalue)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Built from PropertyCode, which Equals compares, so equal records hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return this.PropertyCode;
        }
    }

    /// <summary>
    /// Follows the same steps as its 2009 counterpart, but against the 2005 tables. Holds no state,
    /// and the improvement-measure calls inside it take no SQLServer.
    /// </summary>
    public class SAP2005lodgedDao
    {
        public SAP2005lodgedDao()
        {
        }

        public SAP2005lodged DataRowToSapLodged(DataRow row)
        {
            // Expects the column names produced by SelectSapLodged; a row lacking one of the eight
            // base columns makes the DataRow indexer throw.
            SAP2005lodged sapLodged = new SAP2005lodged();

            sapLodged.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
            sapLodged.RRN = ConvertAdapter.ToString(row["RRN"]);
            sapLodged.LodgedDate = ConvertAdapter.ToNullableDateTime(row["LodgedDate"]);
            sapLodged.FirstName = ConvertAdapter.ToString(row["FirstName"]);
            sapLodged.LastName = ConvertAdapter.ToString(row["LastName"]);
            sapLodged.CertificateNumber = ConvertAdapter.ToString(row["CertificateNumber"]);
            sapLodged.SAPVersion = ConvertAdapter.ToString(row["SAPVersion"]);
            sapLodged.AddedByUser = ConvertAdapter.ToBoolean(row["AddedByUser"]);
            try //Если не нулл. Внешний сёрч таки.
            {
                // These columns come from the left-joined improvement-measures table and may hold
                // no value. If a conversion throws, that field and the ones after it keep their
                // default 0 and the object is still returned.
                sapLodged.Current_SAPvalue = ConvertAdapter.ToDouble(row["Current_SAPrating"]);
                sapLodged.Potential_SAPvalue = ConvertAdapter.ToDouble(row["Potential_SAPrating"]);
                sapLodged.Current_EIvalue = ConvertAdapter.ToDouble(row["Current_EIrating"]);
                sapLodged.Potential_EIvalue = ConvertAdapter.ToDouble(row["Potential_EIrating"]);
            }
            catch
            {
            }

            return sapLodged;
        }

        public SAP2005lodged SelectSapLodged(int PropertyCode, SQLServer server)
        {
            // The left outer join keeps a lodged row even when the improvement-measures table has
            // no row for the property. The joined rating columns then come back empty.
            string sqlSapLodged = "select [Sap - Lodged].[PropertyCode],[Sap - Lodged].[RRN],[Sap - Lodged].[LodgedDate],[Sap - Lodged].[FirstName],[Sap - Lodged].[LastName],[Sap - Lodged].[CertificateNumber],[Sap - Lodged].[SAPVersion],[Sap - Lodged].[AddedByUser], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_SAPrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_SAPrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_EIrating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_EIrating] from [Sap - Lodged] left outer join [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] on [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[PropertyCode] = [Sap - Lodged].[PropertyCode] where [Sap - Lodged].[PropertyCode] = " + PropertyCode + ";";
            try
            {
                DataRow row = server.GetDataRow(sqlSapLodged);
                if (row == null)
                {
                    // Null means the property has no lodged row; callers must test for it.
                    return null;
                }
                return DataRowToSapLodged(row);
            }
            catch (Exception e)
            {
                // Wraps any failure with the query text, including one raised while converting the
                // base columns.
                throw new DataAccessException(sqlSapLodged, e);
            }
        }

        public void CreateSapLodged(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            // Built before the try block so the catch can attach it. Any failure below, even one
            // from ManuallyUpdateRatings after a skipped insert, is reported with this insert
            // text.
            string sql = CreateSAP2005lodged_SQL(SapLodgedIn, server) + " SELECT @@IDENTITY;";

            try
            {
                // Transaction table *may* be empty.
                DataRow row = server.GetDataRow("select [PropertyCode] from [Sap - Lodged] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // Inserts only when no lodged row exists; an existing row is not changed, but the
                // rating step below still runs.
                if (row == null)
                {
                    ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
                }

                DataRow row1 = server.GetDataRow("select [TransactionType] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // Ratings are written by hand when the data-reduced table has no row for the
                // property or its row has type "X". Any other type keeps its surveyed ratings.
                if (row1 == null || AssessmentWasManuallyInserted(SapLodgedIn.PropertyCode, server))
                {
                    ManuallyUpdateRatings(SapLodgedIn, server);
                }
            }
            catch (Exception e)
            {
                throw new DataAccessException(sql, e);
            }
        }

        public void UpdateSapLodged(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            string sql = "update [Sap - Lodged] set [RRN] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.RRN) +
                "', [" + "LodgedDate] = " + SqlHelpers.ConvertDateSqlString(SapLodgedIn.LodgedDate) +
                ", [" + "FirstName] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.FirstName) +
                "', [" + "LastName] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.LastName) +
                "', [" + "CertificateNumber] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.CertificateNumber) +
                "', [" + "SAPVersion] = '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.SAPVersion) +
                "', [" + "AddedByUser] = " + SqlHelpers.ConvertBooleanToBit(SapLodgedIn.AddedByUser) +
                " where [PropertyCode] = " + SapLodgedIn.PropertyCode + ";";
            try
            {
                // Ratings are written before the lodged row, so a failure there leaves the lodged
                // row unchanged. A missing transaction row does not trigger a rating write here.
                if (AssessmentWasManuallyInserted(SapLodgedIn.PropertyCode, server))
                {
                    ManuallyUpdateRatings(SapLodgedIn, server);
                }
                server.Execute(sql);
            }
            catch (Exception e)
            {
                throw new DataAccessException(sql, e);
            }
        }

        public void DeleteSapLodged(int PropertyCode, SQLServer server)
        {
            // Removes only the lodged row; rows that ManuallyUpdateRatings created in the survey
            // tables remain.
            string sql = "delete from [Sap - Lodged] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(sql);
            }
            catch (Exception e)
            {
                throw new DataAccessException(sql, e);
            }
        }

        public bool AssessmentWasManuallyInserted(int PropertyCode, SQLServer server)
        {
            try
            {
                DataRow row = server.GetDataRow("select [TransactionType] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + PropertyCode);
                if (row == null)
                {
                    return false;
                }
                // True only for the exact value "X", the type given to placeholder rows created by
                // ManuallyUpdateRatings.
                return row["TransactionType"].ToString() == "X";
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Takes no server; SelectSAP2005Improvements is given only the property code. True only
        /// when an improvement row exists and all four bands hold the "X" marker.
        /// </summary>
        public bool RatingsWereManuallyUpdated(int PropertyCode)
        {
            SAP2005ImprovementMeasures imData = new SAP2005ImprovementMeasures();
            try
            {
                SAP2005Improvements imrow = imData.SelectSAP2005Improvements(PropertyCode);
                if (imrow == null)
                {
                    return false;
                }
                return (imrow.Current_SAPband == "X" &&
                        imrow.Current_EIband == "X" &&
                        imrow.Potential_SAPband == "X" &&
                        imrow.Potential_EIband == "X");
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public void ManuallyUpdateRatings(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            SAP2005ImprovementMeasures imData = new SAP2005ImprovementMeasures();
            SAP2005 survey_data = new SAP2005();
            try
            {
                int EnergyCode;
                // The EnergyCode of the transaction row is copied into a new improvement row, so
                // it must be read first.
                DataRow row = server.GetDataRow("select [EnergyCode] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                if (row == null)
                {
                    // Transaction table may be empty.
                    SAP2005.SAP2005DataReduced sapdrnew = new SAP2005.SAP2005DataReduced();
                    sapdrnew.PropertyCode = SapLodgedIn.PropertyCode;
                    // The placeholder has type "X" and no dates, so AssessmentWasManuallyInserted
                    // returns true for this property afterwards.
                    sapdrnew.TransactionType = "X";
                    sapdrnew.SurveyDate = null;
                    sapdrnew.BoilerDatabaseDate = null;
                    sapdrnew.EDDate = null;
                    // Builds the insert text with CreateSAP2005DataReduced_SQL and runs it on the
                    // server passed in, the same one used by the read below.
                    server.Execute(survey_data.CreateSAP2005DataReduced_SQL(sapdrnew));

                    // Read again to pick up the EnergyCode of the row just created.
                    row = server.GetDataRow("select [EnergyCode] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                }
                EnergyCode = ConvertAdapter.ToInt32(row["EnergyCode"]);

                // The improvement-measure calls take only the property code or row, never the
                // server passed to this method.
                SAP2005Improvements sapimrow = imData.SelectSAP2005Improvements(SapLodgedIn.PropertyCode);

                if (sapimrow == null)
                {
                    sapimrow = new SAP2005Improvements();
                    sapimrow.PropertyCode = SapLodgedIn.PropertyCode;
                    sapimrow.EnergyCode = EnergyCode;
                    // Math.Round with zero digits rounds halves to even, so 64.5 becomes rating 64
                    // and 65.5 becomes 66. The unrounded value goes into the value field below.
                    sapimrow.Current_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_SAPvalue, 0));
                    sapimrow.Potential_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_SAPvalue, 0));
                    sapimrow.Current_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_EIvalue, 0));
                    sapimrow.Potential_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_EIvalue, 0));
                    sapimrow.Current_SAPvalue = SapLodgedIn.Current_SAPvalue;
                    sapimrow.Potential_SAPvalue = SapLodgedIn.Potential_SAPvalue;
                    sapimrow.Current_EIvalue = SapLodgedIn.Current_EIvalue;
                    sapimrow.Potential_EIvalue = SapLodgedIn.Potential_EIvalue;
                    // The "X" bands mark the row as hand-entered; RatingsWereManuallyUpdated
                    // checks all four.
                    sapimrow.Current_SAPband = "X";
                    sapimrow.Potential_SAPband = "X";
                    sapimrow.Current_EIband = "X";
                    sapimrow.Potential_EIband = "X";
                    imData.CreateSAP2005Improvements(sapimrow);
                }
                else
                {
                    // The existing row keeps its EnergyCode and any fields not set here; only the
                    // ratings, values and bands are replaced.
                    sapimrow.Current_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_SAPvalue, 0));
                    sapimrow.Potential_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_SAPvalue, 0));
                    sapimrow.Current_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_EIvalue, 0));
                    sapimrow.Potential_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_EIvalue, 0));
                    sapimrow.Current_SAPvalue = SapLodgedIn.Current_SAPvalue;
                    sapimrow.Potential_SAPvalue = SapLodgedIn.Potential_SAPvalue;
                    sapimrow.Current_EIvalue = SapLodgedIn.Current_EIvalue;
                    sapimrow.Potential_EIvalue = SapLodgedIn.Potential_EIvalue;
                    sapimrow.Current_SAPband = "X";
                    sapimrow.Potential_SAPband = "X";
                    sapimrow.Current_EIband = "X";
                    sapimrow.Potential_EIband = "X";
                    imData.UpdateSAP2005Improvements(sapimrow);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        public string CreateSAP2005lodged_SQL(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            // Column and value lists are in the same order. Text values pass through
            // SafeSqlLiteral inside quotes, while the date and bit helper results are placed
            // without quotes.
            string SqlString = "insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [FirstName], [LastName], [CertificateNumber], [SAPVersion], [AddedByUser] ) values ("
                + SapLodgedIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.RRN) + "', " + SqlHelpers.ConvertDateSqlString(SapLodgedIn.LodgedDate) + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.FirstName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.LastName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.CertificateNumber) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.SAPVersion) + "', " + SqlHelpers.ConvertBooleanToBit(SapLodgedIn.AddedByUser) + " );";
            return SqlString;
        }
    }
}

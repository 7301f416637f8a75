/*
 * Maps rows of the [Sap - Lodged] table to SAP2005lodged objects and keeps the RdSAP 2009 rating
 * tables in step with them. SelectSapLodged reads a lodged row left-joined to
 * [P_Improvements_RdSAP], and DataRowToSapLodged turns that row into an object. CreateSapLodged
 * and UpdateSapLodged write the lodged row. They call ManuallyUpdateRatings when the property's
 * [P_Data_RdSAP] TransactionType is "X", and CreateSapLodged also calls it when the property has
 * no row there at all. ManuallyUpdateRatings makes sure a transaction row exists, reads its
 * EnergyCode, and creates or updates the improvements row with the lodged ratings and the "X" band
 * marker that RatingsWereManuallyUpdated tests for.
 */
using System;
using System.Data;
using System.Linq;
using Lifespan.Common;
using Lifespan.RdSAP2005WS;
using Lifespan;

namespace Lifespan
{
    /// <summary>
    /// Holds no state: every data method takes the SQLServer to run against, so one instance can
    /// serve any connection.
    /// </summary>
    public class SAP2009lodgedDao
    {
        public SAP2009lodgedDao()
        {
        }

        /// <summary>
        /// Преобразует DataRow в SAP2005lodged.
        /// </summary>
        public SAP2005lodged DataRowToSapLodged(DataRow row)
        {
            // Expects the column names produced by SelectSapLodged's query; a row lacking one of
            // the eight base columns makes the DataRow indexer throw before anything is returned.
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
                // These four columns come from the left-joined improvements table and may hold no
                // value for a property without ratings. If a conversion throws, that field and the
                // ones after it keep their default 0 and the object is still returned. The joined
                // rating columns fill the value fields.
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

        /// <summary>
        /// Получает объект типа "Извещение по SAP" по переданному коду PropertyCode.
        /// </summary>
        /// <param name="PropertyCode">Код объекта.</param>
        /// <returns>Извещение по SAP, тип SAP2005lodged.</returns>
        public SAP2005lodged SelectSapLodged(int PropertyCode, SQLServer server)
        {
            // The left outer join keeps a lodged row even when no improvements row exists for the
            // property, so the rating columns can come back empty. PropertyCode is an int, so the
            // concatenated filter holds only digits.
            string sqlSapLodged = "select [Sap - Lodged].[PropertyCode],[Sap - Lodged].[RRN],[Sap - Lodged].[LodgedDate],[Sap - Lodged].[FirstName],[Sap - Lodged].[LastName],[Sap - Lodged].[CertificateNumber],[Sap - Lodged].[SAPVersion],[Sap - Lodged].[AddedByUser], [P_Improvements_RdSAP].[Current_SAPrating], [P_Improvements_RdSAP].[Potential_SAPrating], [P_Improvements_RdSAP].[Current_EIrating], [P_Improvements_RdSAP].[Potential_EIrating] from [Sap - Lodged] left outer join [P_Improvements_RdSAP] on [P_Improvements_RdSAP].[PropertyCode] = [Sap - Lodged].[PropertyCode] where [Sap - Lodged].[PropertyCode] = " + PropertyCode + ";";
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
                // Wraps any failure together with the query text, including a failure from
                // DataRowToSapLodged on a base column.
                throw new DataAccessException(sqlSapLodged, e);
            }
        }

        /// <summary>
        /// Создание записи в месте [Sap - Lodged] в БД.
        /// </summary>
        public void CreateSapLodged(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            // Built before the try block so the catch can attach it. Any failure below is reported
            // with this insert text, even one from ManuallyUpdateRatings when the insert was
            // skipped.
            string sql = CreateSAP2005lodged_SQL(SapLodgedIn, server) + " SELECT @@IDENTITY;";

            try
            {
                // Transaction table *may* be empty.
                DataRow row = server.GetDataRow("select [PropertyCode] from [Sap - Lodged] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // Inserts only when the property has no lodged row yet. An existing row is left as
                // it is, yet the rating step below still runs.
                if (row == null)
                {
                    ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
                }

                DataRow row1 = server.GetDataRow("select [TransactionType] from [P_Data_RdSAP] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // Ratings are written by hand when there is no transaction row at all, or when the
                // existing one is marked "X". A transaction row of any other type keeps its own
                // ratings. Both checks read the same table, the second through
                // AssessmentWasManuallyInserted.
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

        /// <summary>
        /// Обновления данных в месте [Sap - Lodged] в БД.
        /// </summary>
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
                // Ratings go first, so if ManuallyUpdateRatings throws, the lodged row is not
                // updated. Unlike CreateSapLodged, a missing transaction row leads to no rating
                // write here.
                if (AssessmentWasManuallyInserted(SapLodgedIn.PropertyCode, server))
                {
                    ManuallyUpdateRatings(SapLodgedIn, server);
                }
                // Matches on PropertyCode only; with no lodged row for the property, the update
                // changes nothing and raises no error.
                server.Execute(sql);
            }
            catch (Exception e)
            {
                throw new DataAccessException(sql, e);
            }
        }

        /// <summary>
        /// Удаляетт запись для PropertyCode из таблицы [Sap - Lodged].
        /// </summary>
        /// <param name="PropertyCode">Код объекта.</param>
        public void DeleteSapLodged(int PropertyCode, SQLServer server)
        {
            // Only the lodged row is removed; transaction and improvements rows written by
            // ManuallyUpdateRatings stay in place.
            string sqlDelete = "delete from [Sap - Lodged] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(sqlDelete);
            }
            catch (Exception e)
            {
                throw new DataAccessException(sqlDelete, e);
            }
        }

        /// <summary>
        /// Проверяет, была ли оценка внесена вручную (TransactionType = "X" в таблице [P_Data_RdSAP]).
        /// </summary>
        public bool AssessmentWasManuallyInserted(int PropertyCode, SQLServer server)
        {
            try
            {
                DataRow row = server.GetDataRow("select [TransactionType] from [P_Data_RdSAP] where [PropertyCode] = " + PropertyCode);
                if (row == null)
                {
                    return false;
                }
                // True only for the exact value "X", the type ManuallyUpdateRatings gives to a
                // transaction row it creates.
                return row["TransactionType"].ToString() == "X";
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// True only when an improvements row exists and all four bands hold "X", the marker
        /// ManuallyUpdateRatings writes. Any other band value, or no row, gives false.
        /// </summary>
        public bool RatingsWereManuallyUpdated(int PropertyCode, SQLServer server)
        {
            RdSap2009ImprovementsLhDao imData = new RdSap2009ImprovementsLhDao();
            try
            {
                RdSap2009ImprovementsLh imrow = imData.SelectRdSap2009ImprovementsLh(PropertyCode, server);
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

        /// <summary>
        /// Ручное обновление данных.
        /// </summary>
        public void ManuallyUpdateRatings(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            RdSap2009ImprovementsLhDao imData = new RdSap2009ImprovementsLhDao();
            RdSap2009LhDao survey_data = new RdSap2009LhDao();
            try
            {
                int EnergyCode;
                DataRow row = server.GetDataRow("select [EnergyCode] from [P_Data_RdSAP] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                // With no transaction row, a placeholder of type "X" with no dates is created, so
                // later calls to AssessmentWasManuallyInserted for this property return true.
                if (row == null)
                {
                    // Transaction table may be empty.
                    RdSap2009Lh sapdrnew = new RdSap2009Lh();
                    sapdrnew.PropertyCode = SapLodgedIn.PropertyCode;
                    sapdrnew.TransactionType = "X";
                    sapdrnew.SurveyDate = null;
                    sapdrnew.BoilerDatabaseDate = null;
                    sapdrnew.EDDate = null;
                    survey_data.CreateRdSap2009Lh(sapdrnew, server);

                    // Read again because the EnergyCode is needed for the improvements row and is
                    // only known once the new transaction row exists.
                    row = server.GetDataRow("select [EnergyCode] from [P_Data_RdSAP] where [PropertyCode] = " + SapLodgedIn.PropertyCode);
                }
                EnergyCode = ConvertAdapter.ToInt32(row["EnergyCode"]);

                RdSap2009ImprovementsLh sapimrow = imData.SelectRdSap2009ImprovementsLh(SapLodgedIn.PropertyCode, server);

                if (sapimrow == null)
                {
                    sapimrow = new RdSap2009ImprovementsLh();
                    sapimrow.PropertyCode = SapLodgedIn.PropertyCode;
                    sapimrow.EnergyCode = EnergyCode;
                    // Math.Round with zero digits rounds halves to the even number, so a value of
                    // 72.5 becomes rating 72 and 73.5 becomes 74. The unrounded value is kept in
                    // the matching value field.
                    sapimrow.Current_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_SAPvalue, 0));
                    sapimrow.Potential_SAPrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_SAPvalue, 0));
                    sapimrow.Current_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Current_EIvalue, 0));
                    sapimrow.Potential_EIrating = ConvertAdapter.ToInt32(Math.Round(SapLodgedIn.Potential_EIvalue, 0));
                    sapimrow.Current_SAPvalue = SapLodgedIn.Current_SAPvalue;
                    sapimrow.Potential_SAPvalue = SapLodgedIn.Potential_SAPvalue;
                    sapimrow.Current_EIvalue = SapLodgedIn.Current_EIvalue;
                    sapimrow.Potential_EIvalue = SapLodgedIn.Potential_EIvalue;
                    // All four bands get "X" in place of a letter band; RatingsWereManuallyUpdated
                    // relies on this marker.
                    sapimrow.Current_SAPband = "X";
                    sapimrow.Potential_SAPband = "X";
                    sapimrow.Current_EIband = "X";
                    sapimrow.Potential_EIband = "X";
                    imData.CreateRdSap2009ImprovementsLh(sapimrow, server);
                }
                else
                {
                    // The fetched row keeps its own EnergyCode and every field not set here; only
                    // the eight rating fields and four bands are overwritten.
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
                    imData.UpdateRdSap2009ImprovementsLh(sapimrow, server);
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Создание строки запроса для вставки записи в [Sap - Lodged].
        /// </summary>
        public string CreateSAP2005lodged_SQL(SAP2005lodged SapLodgedIn, SQLServer server)
        {
            // The eight columns are listed in the same order as their values. Text fields pass
            // through SafeSqlLiteral and sit inside quotes, while the date and bit helper results
            // are placed without quotes.
            string SqlString = "insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [FirstName], [LastName], [CertificateNumber], [SAPVersion], [AddedByUser] ) values ("
                + SapLodgedIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.RRN) + "', " + SqlHelpers.ConvertDateSqlString(SapLodgedIn.LodgedDate) + ", '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.FirstName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.LastName) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.CertificateNumber) + "', '" + SqlHelpers.SafeSqlLiteral(SapLodgedIn.SAPVersion) + "', " + SqlHelpers.ConvertBooleanToBit(SapLodgedIn.AddedByUser) + " );";
            return SqlString;
        }
    }
}

/*
 * Maps rows of the [Surveys - Water - Samples] table to WaterSample objects and writes them back,
 * building each SQL statement as a string and running it through the SQLServer passed into every
 * call. Both read methods turn rows into objects through DataRowToLookupWaterSample, so their
 * select lists must keep every column it reads. Every database call is wrapped so that any failure
 * surfaces as a DataAccessException carrying the SQL text that was attempted. The class has no
 * fields, so one instance can serve any number of calls and connections.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// List of sql functions relating to WaterSample
    /// </summary>
    public class WaterSampleDao
	{
        public WaterSampleDao() {
		}

        #region Methods
        /// <summary>
        /// Reads each of the nine columns by name, so the row must contain all of them or the
        /// DataRow indexer throws. SampleDate alone goes through the nullable conversion, so a
        /// sample with no date yields a null SampleDate.
        /// </summary>
        public WaterSample DataRowToLookupWaterSample(DataRow MyRow) {
            return new WaterSample() {
                WaterSampleCode = ConvertAdapter.ToInt32(MyRow["WaterSampleCode"]),
                WaterAssessmentCode = ConvertAdapter.ToInt32(MyRow["WaterAssessmentCode"]),
                Source = ConvertAdapter.ToString(MyRow["Source"]),
                Floor = ConvertAdapter.ToString(MyRow["Floor"]),
                Location = ConvertAdapter.ToString(MyRow["Location"]),
                isColiformsDetected = ConvertAdapter.ToBoolean(MyRow["isColiformsDetected"]),
                isEcoliDetected = ConvertAdapter.ToBoolean(MyRow["isEcoliDetected"]),
                isLegionellaDetected = ConvertAdapter.ToBoolean(MyRow["isLegionellaDetected"]),
                SampleDate = ConvertAdapter.ToNullableDateTime(MyRow["SampleDate"])
            };
        }
        #endregion

        #region Create Read Update Delete

        public System.Collections.Generic.List<WaterSample> SelectMultipleWaterSample(int WaterAssessmentCode, SQLServer server) {
            // The assessment code is an int and goes into the text as plain digits without quotes.
            // Ordering by Source then Floor returns samples grouped by source, with floors in
            // string order within each source.
            string sql = "select [WaterSampleCode],[WaterAssessmentCode],[Source],[Floor],[Location],[isColiformsDetected],[isEcoliDetected],[isLegionellaDetected],[SampleDate] from [Surveys - Water - Samples] where [WaterAssessmentCode] = " + WaterAssessmentCode + " order by [Source],[Floor]";
            try {
                DataTable Table = server.GetDataTable(sql);
                System.Collections.Generic.List<WaterSample> returnList = new System.Collections.Generic.List<WaterSample>();

                // An assessment with no samples gives an empty list, never null.
                for (int i = 0; i < Table.Rows.Count; i++) {
                    DataRow Row = Table.Rows[i];
                    returnList.Add(DataRowToLookupWaterSample((Row)));
                }

                return returnList;
            } catch (Exception ex) {
                // The try also covers the row conversion loop, so a bad column value is reported
                // with this query's text too.
                throw new DataAccessException(sql, ex);
            }
        }

        public WaterSample SelectWaterSample(int WaterSampleCode, SQLServer server) {
            string sql = "select [WaterSampleCode],[WaterAssessmentCode],[Source],[Floor],[Location],[isColiformsDetected],[isEcoliDetected],[isLegionellaDetected],[SampleDate] from [Surveys - Water - Samples] where [WaterSampleCode] = " + WaterSampleCode + ";";
            try {
                DataRow Row = server.GetDataRow(sql);

                // An unknown code is not an error here; callers get null and must check for it.
                if (Row == null) {
                    return null;
                }

                return DataRowToLookupWaterSample(Row);
            } catch (Exception ex) {
                throw new DataAccessException(sql, ex);
            }
        }

        public int CreateWaterSample(WaterSample WaterSample, SQLServer server) {
            string sql = "insert into [Surveys - Water - Samples] " +
                            "([WaterAssessmentCode],[Source],[Floor],[Location],[isColiformsDetected],[isEcoliDetected],[isLegionellaDetected],[SampleDate]) " +
                        "values " +
                 "(" + WaterSample.WaterAssessmentCode + ", " +
                        "'" + SqlHelpers.SafeSqlLiteral(WaterSample.Source) + "' , " +
                        "'" + SqlHelpers.SafeSqlLiteral(WaterSample.Floor) + "' , " +
                        "'" + SqlHelpers.SafeSqlLiteral(WaterSample.Location) + "' , " +
                         SqlHelpers.ConvertBooleanToBit(WaterSample.isColiformsDetected) + ", " +
                         SqlHelpers.ConvertBooleanToBit(WaterSample.isEcoliDetected) + ", " +
                         SqlHelpers.ConvertBooleanToBit(WaterSample.isLegionellaDetected) + ", " +
                         SqlHelpers.ConvertDateSqlString(WaterSample.SampleDate) + "); SELECT @@IDENTITY;";
            try {
                // ExecuteScalar's result is converted to int, so the caller receives the identity
                // value as the method's return.
                return ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
            } catch (Exception ex) {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Overwrites every stored column, WaterAssessmentCode included, for the row whose
        /// WaterSampleCode matches the object. Pass a fully loaded object, because any field left
        /// at its default replaces the stored value.
        /// </summary>
        public void UpdateWaterSample(WaterSample WaterSample, SQLServer server) {
            string sql = "update [Surveys - Water - Samples] set " +
                            "[WaterAssessmentCode] = " + WaterSample.WaterAssessmentCode + ", " +
                             "[Source] = '" + SqlHelpers.SafeSqlLiteral(WaterSample.Source) + "' , " +
                            "[Floor] = '" + SqlHelpers.SafeSqlLiteral(WaterSample.Floor) + "' , " +
                            "[Location] = '" + SqlHelpers.SafeSqlLiteral(WaterSample.Location) + "' , " +
                            "[isColiformsDetected] = " + SqlHelpers.ConvertBooleanToBit(WaterSample.isColiformsDetected) + ", " +
                            "[isEcoliDetected] = " + SqlHelpers.ConvertBooleanToBit(WaterSample.isEcoliDetected) + ", " +
                            "[isLegionellaDetected] = " + SqlHelpers.ConvertBooleanToBit(WaterSample.isLegionellaDetected) + ", " +
                            "[SampleDate] = " + SqlHelpers.ConvertDateSqlString(WaterSample.SampleDate) + " where [WaterSampleCode] = " + WaterSample.WaterSampleCode + ";";
            try {
                server.Execute(sql);
            } catch (Exception ex) {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Removes a single sample by key; the owning assessment is left untouched.
        /// </summary>
        public void DeleteWaterSample(int WaterSampleCode, SQLServer server) {
            string sql = "delete from [Surveys - Water - Samples] where [WaterSampleCode] = " + WaterSampleCode + ";";
            try {
                server.Execute(sql);
            } catch (Exception ex) {
                throw new DataAccessException(sql, ex);
            }
        }
        #endregion
    }
}

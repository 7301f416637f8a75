/*
 * Reads and writes two SQL tables, "Transmission Log - Properties" and "Transmission Log -
 * Attributes", as Address and TransmissionLogAttribute objects. Each read builds a select string,
 * fetches a DataTable or DataRow through SQLServer, and maps the columns through ConvertAdapter.
 * Each write builds an insert, update or truncate string, using SqlHelpers to escape text, format
 * dates and turn booleans into bits, then passes it to Execute. Some methods create their own
 * SQLServer through Lifespan.Core.Utilities.CreateSqlServer, while others take one from the caller
 * so that several calls can share it. The GetSql methods only return statement text and do not run
 * it.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using System.Data.SqlServerCe;

namespace Lifespan.Data_Access_Objects
{

    /// <summary>
    /// Holds no fields, so each call stands alone and the only shared state is any SQLServer the
    /// caller passes in.
    /// </summary>
    public class TransmissionLogDao
    {
	
        /// <summary>
        /// Nothing to set up; every method gets its connection per call or from its arguments.
        /// </summary>
        public TransmissionLogDao()
        {
        }


        /// <summary>
        /// Maps one row of the properties table onto a new Address, one column per property. The
        /// column names here must match the select lists in SelectMultipleLog and SelectLog; a name
        /// missing from the row makes the DataRow indexer throw ArgumentException. The four date
        /// columns go through ToNullableDateTime, while the flags use ToBoolean and the codes use
        /// ToInt32.
        /// </summary>
        private Address DataRowToLog(DataRow myRow)
        {
            Address log = new Address();
			log.Address1 = Lifespan.Common.ConvertAdapter.ToString(myRow["Address1"]);
			log.Address2 = Lifespan.Common.ConvertAdapter.ToString(myRow["Address2"]);
			log.ArchetypeCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["ArchetypeCode"]);
			log.BlockCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["BlockCode"]);
			log.ClonedFromUPRN = Lifespan.Common.ConvertAdapter.ToString(myRow["ClonedFromUPRN"]);
			log.CloneType = Lifespan.Common.ConvertAdapter.ToString(myRow["CloneType"]);
			log.Comments = Lifespan.Common.ConvertAdapter.ToString(myRow["Comments"]);
			log.ConsultantName = Lifespan.Common.ConvertAdapter.ToString(myRow["ConsultantName"]);
			log.County = Lifespan.Common.ConvertAdapter.ToString(myRow["County"]);
			log.DemolishedDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(myRow["DemolishedDate"]);
			log.DemolishedProperty = Lifespan.Common.ConvertAdapter.ToBoolean(myRow["DemolishedProperty"]);
			log.DetrArchetypeCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["DetrArchetypeCode"]);
			log.DistrictCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["DistrictCode"]);
			log.EstateCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["EstateCode"]);
			log.LeaseExpiryDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(myRow["LeaseExpiryDate"]);
			log.LeaseProperty = Lifespan.Common.ConvertAdapter.ToBoolean(myRow["LeaseProperty"]);
			log.NoAccess = Lifespan.Common.ConvertAdapter.ToBoolean(myRow["NoAccess"]);
			log.Postcode = Lifespan.Common.ConvertAdapter.ToString(myRow["Postcode"]);
			log.PropertyCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			log.SoldDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(myRow["SoldDate"]);
			log.SoldProperty = Lifespan.Common.ConvertAdapter.ToBoolean(myRow["SoldProperty"]);
			log.SurveyDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
			log.SurveyorName = Lifespan.Common.ConvertAdapter.ToString(myRow["SurveyorName"]);
			log.SurveyType = Lifespan.Common.ConvertAdapter.ToString(myRow["SurveyType"]);
			log.Town = Lifespan.Common.ConvertAdapter.ToString(myRow["Town"]);
			log.UPRN = Lifespan.Common.ConvertAdapter.ToString(myRow["UPRN"]);
			log.Validated = Lifespan.Common.ConvertAdapter.ToBoolean(myRow["Validated"]);
			return log;
        }


        /// <summary>
        /// Returns every properties row whose PropertyCode equals the argument, each mapped to an
        /// Address. If no row matches, the result is an empty ArrayList rather than null. The
        /// integer is concatenated straight into the text, so 42 yields "where [PropertyCode] =
        /// 42;".
        /// </summary>
        public ArrayList SelectMultipleLog(int PropertyCode)
        {
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
            ArrayList retLogs = new ArrayList();
            // The column list must stay in step with DataRowToLog, because that method reads every
            // one of these columns by name.
            string sql = "select [Address1],[Address2],[ArchetypeCode],[BlockCode],[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[LeaseExpiryDate],[LeaseProperty],[NoAccess],[Postcode],[PropertyCode],[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName],[SurveyType],[Town],[UPRN],[Validated] from [Transmission Log - Properties] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                DataTable Table = server.GetDataTable(sql);
                // Rows are added in the order the table returns them; the query has no order by,
                // so the database decides that order.
                for (int i = 0; i < Table.Rows.Count; i++)
                    retLogs.Add(DataRowToLog(Table.Rows[i]));
                return retLogs;
            }
            catch (Exception ex)
            {
                // Failures from the query or the mapping reach the caller without being wrapped,
                // unlike the attribute methods below, which wrap them in DataAccessException
                // together with the SQL text.
                throw ex;
            }
        }



		/// <summary>
		/// Looks up one properties row by PropertyCode through GetDataRow and maps it with
		/// DataRowToLog.
		/// </summary>
		public Address SelectLog(int PropertyCode)
		{
			SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
			string sql = "select [Address1],[Address2],[ArchetypeCode],[BlockCode],[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[LeaseExpiryDate],[LeaseProperty],[NoAccess],[Postcode],[PropertyCode],[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName],[SurveyType],[Town],[UPRN],[Validated] from [Transmission Log - Properties] where [PropertyCode] = " + PropertyCode + ";";
			try
			{
				DataRow myRow = server.GetDataRow(sql);
				// A null row means nothing matched, and callers get null instead of an Address, so
				// they must check for it.
				if (myRow == null)
					return null;
				return DataRowToLog(myRow);
			}
			catch (Exception ex)
			{
				throw ex;
			}

		}

        /// <summary>
        /// Inserts one Address as a new properties row on the caller's SQLServer, so it can run
        /// alongside other statements on that same server object. The values list must follow the
        /// 27 columns in the same order. Text fields are wrapped in single quotes around
        /// SafeSqlLiteral. Dates and bits are placed into the statement without quotes, so whatever
        /// ConvertDateSqlString and ConvertBooleanToBit return goes into the SQL unchanged.
        /// </summary>
        public void CreateLog(Address addressIn, SQLServer server)
        {
            string sql = "insert into [Transmission Log - Properties] ([Address1],[Address2],[ArchetypeCode],[BlockCode],[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[LeaseExpiryDate],[LeaseProperty],[NoAccess],[Postcode],[PropertyCode],[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName],[SurveyType],[Town],[UPRN],[Validated]) values ('" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Address1) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Address2) + "' , " + addressIn.ArchetypeCode + ", " + addressIn.BlockCode + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.ClonedFromUPRN) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.CloneType) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Comments) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.ConsultantName) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.County) + "' , " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.DemolishedDate) + ", " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.DemolishedProperty) + ", " + addressIn.DetrArchetypeCode + ", " + addressIn.DistrictCode + ", " + addressIn.EstateCode + ", " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.LeaseExpiryDate) + ", " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.LeaseProperty) + ", " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.NoAccess) + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Postcode) + "' , " + addressIn.PropertyCode + ", " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.SoldDate) + ", " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.SoldProperty) + ", " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.SurveyDate) + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.SurveyorName) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.SurveyType) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Town) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "' , " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.Validated) + ")";
            try
            {
                // Any failure reaches the caller unwrapped, and the SQL text is not attached.
                server.Execute(sql);
            }

            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// Overwrites every properties row whose PropertyCode matches addressIn.PropertyCode with
        /// all 27 values from addressIn, on a SQLServer it creates itself. PropertyCode is both set
        /// and used in the where clause, so the key stays as it was. If no row matches, the
        /// statement changes nothing.
        /// </summary>
        public void UpdateLog(Address addressIn)
		{
			SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
			// The set list uses the same helpers as CreateLog, so a change to how one field is
			// written should be made in both statements.
			string sql = "update [Transmission Log - Properties] set [Address1] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Address1) + "' , [Address2] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Address2) + "' , [ArchetypeCode] = " + addressIn.ArchetypeCode + ", [BlockCode] = " + addressIn.BlockCode + ", [ClonedFromUPRN] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.ClonedFromUPRN) + "' , [CloneType] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.CloneType) + "' , [Comments] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Comments) + "' , [ConsultantName] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.ConsultantName) + "' , [County] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.County) + "' , [DemolishedDate] = " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.DemolishedDate) + ", [DemolishedProperty] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.DemolishedProperty) + ", [DetrArchetypeCode] = " + addressIn.DetrArchetypeCode + ", [DistrictCode] = " + addressIn.DistrictCode + ", [EstateCode] = " + addressIn.EstateCode + ", [LeaseExpiryDate] = " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.LeaseExpiryDate) + ", [LeaseProperty] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.LeaseProperty) + ", [NoAccess] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.NoAccess) + ", [Postcode] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Postcode) + "' , [PropertyCode] = " + addressIn.PropertyCode + ", [SoldDate] = " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.SoldDate) + ", [SoldProperty] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.SoldProperty) + ", [SurveyDate] = " + Lifespan.Common.SqlHelpers.ConvertDateSqlString(addressIn.SurveyDate) + ", [SurveyorName] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.SurveyorName) + "' , [SurveyType] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.SurveyType) + "' , [Town] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.Town) + "' , [UPRN] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "' , [Validated] = " + Lifespan.Common.SqlHelpers.ConvertBooleanToBit(addressIn.Validated) + " where [PropertyCode] = " + addressIn.PropertyCode + ";";
			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		
        /// <summary>
        /// Empties the whole properties table on the caller's server, whatever the property; there
        /// is no per-row delete for this table.
        /// </summary>
        public void DeleteLog(SQLServer server)
        {
            
            string sql = "truncate table [Transmission Log - Properties];";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
		
		
				
        /// <summary>
        /// Convenience overload that creates a SQLServer and passes it to the overload below, so
        /// the lookup runs on its own connection object.
        /// </summary>
        public TransmissionLogAttribute SelectTransmissionLogAttribute(Int32 AttributeCode)
        {
            return SelectTransmissionLogAttribute(AttributeCode, Lifespan.Core.Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Reads one attributes row by AttributeCode and copies its six columns into a new
        /// TransmissionLogAttribute. It returns null when GetDataRow finds nothing. Any failure is
        /// rethrown as DataAccessException carrying the SQL text, so callers can see which
        /// statement failed.
        /// </summary>
        public TransmissionLogAttribute SelectTransmissionLogAttribute(Int32 AttributeCode, SQLServer server)
        {
            string sql = "select [Attribute],[AttributeCode],[ErrorDescription],[Order],[PropertyCode],[Type] from [Transmission Log - Attributes] where [AttributeCode] = " + AttributeCode + ";";
            try{
                DataRow myRow = server.GetDataRow(sql);
                if (myRow == null)
                    return null;
                TransmissionLogAttribute retTransmissionLogAttribute = new TransmissionLogAttribute();
                retTransmissionLogAttribute.Attribute = Lifespan.Common.ConvertAdapter.ToString(myRow["Attribute"]);
                retTransmissionLogAttribute.AttributeCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["AttributeCode"]);
                retTransmissionLogAttribute.ErrorDescription = Lifespan.Common.ConvertAdapter.ToString(myRow["ErrorDescription"]);
                // Order is read as a 16-bit value, unlike the other codes, which are read as
                // 32-bit values.
                retTransmissionLogAttribute.Order = Lifespan.Common.ConvertAdapter.ToInt16(myRow["Order"]);
                retTransmissionLogAttribute.PropertyCode = Lifespan.Common.ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                retTransmissionLogAttribute.Type = Lifespan.Common.ConvertAdapter.ToString(myRow["Type"]);
                return retTransmissionLogAttribute;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Inserts an attribute row on the caller's server. AttributeCode is left out of the column
        /// list, so the new row takes whatever value the table gives that column, and the value set
        /// on transmissionlogattributeIn is ignored.
        /// </summary>
        public void CreateTransmissionLogAttribute(Lifespan.Transfer_Objects.TransmissionLogAttribute transmissionlogattributeIn, Lifespan.Common.SQLServer server)
        {
            string sql = "insert into [Transmission Log - Attributes] ([Attribute],[ErrorDescription],[Order],[PropertyCode],[Type]) values ('" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Attribute) + "' , '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.ErrorDescription) + "' , " + transmissionlogattributeIn.Order + ", " + transmissionlogattributeIn.PropertyCode + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Type) + "' )";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Updates the attribute row whose AttributeCode matches the argument's AttributeCode.
        /// AttributeCode is not in the set list, so the key never changes. If no row matches,
        /// nothing is updated.
        /// </summary>
        public void UpdateTransmissionLogAttribute(Lifespan.Transfer_Objects.TransmissionLogAttribute transmissionlogattributeIn, Lifespan.Common.SQLServer server)
        {
            string sql = "update [Transmission Log - Attributes] set [Attribute] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Attribute) + "' , [ErrorDescription] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.ErrorDescription) + "' , [Order] = " + transmissionlogattributeIn.Order + ", [PropertyCode] = " + transmissionlogattributeIn.PropertyCode + ", [Type] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Type) + "'  where [AttributeCode] = " + transmissionlogattributeIn.AttributeCode + ";";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Empties the whole attributes table on the caller's server; failures are wrapped in
        /// DataAccessException with the statement text.
        /// </summary>
        public void DeleteTransmissionLogAttribute(Lifespan.Common.SQLServer server)
        {
			
            string sql = "truncate table [Transmission Log - Attributes];";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }


        /// <summary>
        /// Builds the same select text as SelectTransmissionLogAttribute without running it, but
        /// takes an Int64 code. For example, code 7 gives "... where [AttributeCode] = 7;".
        /// </summary>
        public string GetSqlSelectTransmissionLogAttribute(Int64 AttributeCode)
        {
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
            string sql = "select [Attribute],[AttributeCode],[ErrorDescription],[Order],[PropertyCode],[Type] from [Transmission Log - Attributes] where [AttributeCode] = " + AttributeCode + ";";
            return sql;
        }


        /// <summary>
        /// Returns insert text without running it. Unlike CreateTransmissionLogAttribute, it writes
        /// AttributeCode explicitly, so the row is stored under the code the object already holds.
        /// </summary>
        public string GetSqlCreateTransmissionLogAttribute(Lifespan.Transfer_Objects.TransmissionLogAttribute transmissionlogattributeIn)
        {
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
            string sql = "insert into [Transmission Log - Attributes] ([Attribute],[AttributeCode],[ErrorDescription],[Order],[PropertyCode],[Type]) values ('" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Attribute) + "' , " + transmissionlogattributeIn.AttributeCode + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.ErrorDescription) + "' , " + transmissionlogattributeIn.Order + ", " + transmissionlogattributeIn.PropertyCode + ", '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Type) + "' )";
            return sql;
        }


        /// <summary>
        /// Returns update text without running it. AttributeCode appears both in the set list and
        /// in the where clause with the same value, so the row keeps its key.
        /// </summary>
        public string GetSqlUpdateTransmissionLogAttribute(Lifespan.Transfer_Objects.TransmissionLogAttribute transmissionlogattributeIn)
        {
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
            string sql = "update [Transmission Log - Attributes] set [Attribute] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Attribute) + "' , [AttributeCode] = " + transmissionlogattributeIn.AttributeCode + ", [ErrorDescription] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.ErrorDescription) + "' , [Order] = " + transmissionlogattributeIn.Order + ", [PropertyCode] = " + transmissionlogattributeIn.PropertyCode + ", [Type] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(transmissionlogattributeIn.Type) + "'  where [AttributeCode] = " + transmissionlogattributeIn.AttributeCode + ";";
            return sql;
        }


        /// <summary>
        /// Returns text that deletes only the single attribute row with this code, in contrast to
        /// DeleteTransmissionLogAttribute, which truncates the whole table.
        /// </summary>
        public string GetSqlDeleteTransmissionLogAttribute(Int64 AttributeCode)
        {
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();
            string sql = "delete from [Transmission Log - Attributes] where [AttributeCode] = " + AttributeCode + ";";
            return sql;
        }		
		

	}
}

using System;
using Lifespan.Transfer_Objects;
using System.Text;
using System.Data.SqlClient;
using System.Data.SqlServerCe;
using Lifespan.Common;


namespace Lifespan.Data_Access_Objects
{
    public class PropertyAttributeDao
    {

        #region "CRUD : PropertyAttribute"

        public int CreatePropertyAttribute(PropertyAttribute propertyAttribute, SQLServer server)
        {
            StringBuilder query = new StringBuilder();
            query.Append("INSERT INTO [Surveys - Property - Attributes] (PropertyCode,");
            query.Append("MenuOrder, [Attribute], [Value], ValueCode, Updated,");
            query.Append("SurveyorName, SurveyDate)");
            query.Append(" VALUES (");
            query.Append(propertyAttribute.PropertyCode).Append(",");
            query.Append(propertyAttribute.MenuOrder).Append(",");
            query.Append(propertyAttribute.Attribute.SafeSqlLiteral()).Append(",");
            query.Append(propertyAttribute.Value.SafeSqlLiteral()).Append(",");
            query.Append(propertyAttribute.ValueCode).Append(",");
            if (propertyAttribute.Updated == true) {
                query.Append("1,");
            } else {
                query.Append("0,");
            }
            query.Append(propertyAttribute.SurveyorName.SafeSqlLiteral()).Append(",");
            query.Append(propertyAttribute.SurveyDate).Append(")");
            object obj = server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);

            return Convert.ToInt32(obj);
        }
        public void UpdatePropertyAttribute(PropertyAttribute propertyAttribute, SQLServer server)
        {
            StringBuilder query = new StringBuilder();
            query.Append("UPDATE [Surveys - Property - Attributes] SET ");
            query.Append("[MenuOrder] = ").Append(propertyAttribute.MenuOrder).Append(",");
            query.Append("[Attribute] = ").Append(propertyAttribute.Attribute.SafeSqlLiteral()).Append(",");
            query.Append("PropertyCode = ").Append(propertyAttribute.PropertyCode).Append(",");
            query.Append("[Value] = ").Append(propertyAttribute.Value.SafeSqlLiteral()).Append(",");
            query.Append("ValueCode = ").Append(propertyAttribute.ValueCode).Append(",");
            if (propertyAttribute.Updated == true) {
                query.Append("[Updated] = 1,");
            } else {
                query.Append("[Updated] =0,");
            }
            query.Append("SurveyorName = ").Append(propertyAttribute.SurveyorName.SafeSqlLiteral()).Append(",");
            query.Append("SurveyDate = ").Append(propertyAttribute.SurveyDate);
            query.Append(" WHERE");
            query.Append(" AttributeCode = ").Append(propertyAttribute.AttributeCode);
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public PropertyAttribute SelectPropertyAttribute(int propertyCode, string attribute, SQLServer server)
        {
            string query = "SELECT [AttributeCode],[PropertyCode],[MenuOrder],[Attribute],[Value],[ValueCode],[Updated],[SurveyorName],[SurveyDate] FROM [Surveys - Property - Attributes] where PropertyCode = " + propertyCode + " and Attribute = " + attribute.SafeSqlLiteral();
            System.Data.DataRow row = server.GetDataRow(query);

            if (row == null) {
                return null;
            } else {
                return (PropertyAttribute)SqlHelpers.CreateItemFromRow<PropertyAttribute>(row);
            }
        }

        #endregion
        #region "CRUD : PropertyAttribute - Transmission Log"

        public void CreatePropertyAttributeTransmissionLog(TransmissionLog transmissionLog, SQLServer server)
        {
            StringBuilder query = new StringBuilder();
            query.Append("INSERT INTO [Surveys - Property - Attributes - Transmission Log] (AttributeCode, Transmitted) VALUES (");
            query.Append(transmissionLog.AttributeCode).Append(",");
            if (transmissionLog.Transmitted == true) {
                query.Append("1");
            } else {
                query.Append("0");
            }
            query.Append(")");
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public System.Data.DataTable SelectPropertyAttributeTransmissionLog(SQLServer server)
        {
            string query = "SELECT [AttributeCode],[Transmitted] FROM [Surveys - Property - Attributes - Transmission Log]";
            return server.GetDataTable(query);
        }

        #endregion

    }
}

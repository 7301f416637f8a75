using System;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Reads [User Accounts]. Each column fills the UserAccount field of the same name.
    /// </summary>
    public class UserAccountDao
    {
        /// <summary>
        /// The account with this user name, or null when there is none.
        /// </summary>
        public UserAccount SelectUserAccount(string userName, SQLServer server)
        {
            try
            {
                DataTable table = server.GetDataTable("select * from [User Accounts] where [UserName] = @UserName", new SqlParameter("@UserName", userName ?? string.Empty));
                if (table.Rows.Count == 0) return null;
                return DataRowToUserAccount(table.Rows[0]);
            }
            catch (Exception exception)
            {
                throw new System.Exception("User account '" + userName + "' was not retrieved successfully:" + Environment.NewLine + Environment.NewLine + exception.Message);
            }
        }

        public UserAccount DataRowToUserAccount(DataRow row)
        {
            UserAccount account = new UserAccount();
            foreach (FieldInfo field in typeof(UserAccount).GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (!row.Table.Columns.Contains(field.Name)) continue;
                object value = row[field.Name];
                if (field.FieldType == typeof(bool)) field.SetValue(account, ConvertAdapter.ToBoolean(value));
                else if (field.FieldType == typeof(short)) field.SetValue(account, ConvertAdapter.ToInt16(value));
                else if (field.FieldType == typeof(int)) field.SetValue(account, ConvertAdapter.ToInt32(value));
                else if (field.FieldType == typeof(DateTime?)) field.SetValue(account, ConvertAdapter.ToNullableDateTime(value));
                else if (field.FieldType == typeof(string)) field.SetValue(account, ConvertAdapter.ToString(value));
            }
            return account;
        }
    }
}

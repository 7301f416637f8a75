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
        /// <summary>Every account, ordered by user name.</summary>
        public UserAccount[] SelectUserAccounts(SQLServer server)
        {
            DataTable table = server.GetDataTable("select * from [User Accounts] order by [UserName]");
            UserAccount[] accounts = new UserAccount[table.Rows.Count];
            for (int i = 0; i < accounts.Length; i++) accounts[i] = DataRowToUserAccount(table.Rows[i]);
            return accounts;
        }

        /// <summary>Adds the account; every field but Code (the identity) is written.</summary>
        public void InsertUserAccount(UserAccount account, SQLServer server)
        {
            FieldInfo[] fields = WrittenFields();
            string columns = "", values = "";
            foreach (FieldInfo field in fields)
            {
                columns += (columns.Length > 0 ? ", " : "") + "[" + field.Name + "]";
                values += (values.Length > 0 ? ", " : "") + "@" + field.Name;
            }
            server.Execute("insert into [User Accounts] (" + columns + ") values (" + values + ")", Parameters(account, fields));
        }

        /// <summary>Writes every field but Code to the account with the account's Code.</summary>
        public void UpdateUserAccount(UserAccount account, SQLServer server)
        {
            FieldInfo[] fields = WrittenFields();
            string set = "";
            foreach (FieldInfo field in fields) set += (set.Length > 0 ? ", " : "") + "[" + field.Name + "] = @" + field.Name;
            SqlParameter[] parameters = Parameters(account, fields);
            Array.Resize(ref parameters, parameters.Length + 1);
            parameters[parameters.Length - 1] = new SqlParameter("@Code", account.Code);
            server.Execute("update [User Accounts] set " + set + " where [Code] = @Code", parameters);
        }

        /// <summary>Stores an already encoded password.</summary>
        public void UpdatePassword(int code, string encodedPassword, SQLServer server)
        {
            server.Execute("update [User Accounts] set [Password] = @Password where [Code] = @Code",
                new SqlParameter("@Password", encodedPassword), new SqlParameter("@Code", code));
        }

        public void DeleteUserAccount(int code, SQLServer server)
        {
            server.Execute("delete from [User Accounts] where [Code] = @Code", new SqlParameter("@Code", code));
        }

        private static FieldInfo[] WrittenFields()
        {
            return Array.FindAll(typeof(UserAccount).GetFields(BindingFlags.Public | BindingFlags.Instance), f => f.Name != "Code");
        }

        private static SqlParameter[] Parameters(UserAccount account, FieldInfo[] fields)
        {
            SqlParameter[] parameters = new SqlParameter[fields.Length];
            for (int i = 0; i < fields.Length; i++)
            {
                object value = fields[i].GetValue(account);
                parameters[i] = new SqlParameter("@" + fields[i].Name, value ?? DBNull.Value);
                // A null string or time still needs a type for the server.
                if (value == null) parameters[i].DbType = fields[i].FieldType == typeof(string) ? DbType.String : DbType.DateTime;
            }
            return parameters;
        }
    }
}

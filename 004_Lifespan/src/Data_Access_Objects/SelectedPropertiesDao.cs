using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// The current user's ticked properties ([Property Details - Selected Properties - List], one
    /// row a user and property), which the address list shows as checked.
    /// </summary>
    public class SelectedPropertiesDao
    {
        public void UpdateSelected(bool selected, int PropertyCode, SQLServer server)
        {
            string sql = selected
                ? "IF NOT EXISTS (select [UserName] from [Property Details - Selected Properties - List] where [UserName] = @user AND [PropertyCode] = @code) " +
                  "BEGIN insert into [Property Details - Selected Properties - List] ([UserName],[PropertyCode]) VALUES (@user, @code) END"
                : "delete from [Property Details - Selected Properties - List] where [UserName] = @user AND [PropertyCode] = @code";
            try
            {
                server.Execute(sql, new SqlParameter("@user", SystemSettings.SQLUsername), new SqlParameter("@code", PropertyCode.ToString()));
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
    }
}

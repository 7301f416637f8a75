/*
 * Maps the table [Lookup - Condition Codes] to LookupCondition objects and back. As in the other
 * lookup accessors, each overload without a server creates a SQLServer with CreateSqlServer and
 * forwards to an overload that takes one. That overload builds the SQL text, executes it, and
 * wraps any failure in DataAccessException along with the query. Reads copy eleven columns field
 * by field through ConvertAdapter. Writes concatenate values into insert, update and delete
 * statements that are keyed on ConditionCode.
 */
using System.Data;
using System.Collections;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using static Lifespan.Core.Utilities;

namespace Lifespan.Data_Access_Objects
{
    public class LookupConditionDao
    {
        /// <summary>
        /// The constructor sets nothing. All state lives in the arguments of each call, so one
        /// instance can be reused freely.
        /// </summary>
        public LookupConditionDao()
        { }

        /// <summary>
        /// The six short overloads down to DeleteLookupCondition add only a server from
        /// CreateSqlServer, and they share the behaviour of the SQLServer overloads below.
        /// </summary>
        public ArrayList SelectMultipleLookupCondition()
        {
            return SelectMultipleLookupCondition(CreateSqlServer());
        }

        public LookupCondition SelectLookupCondition(int ConditionCode)
        {
            return SelectLookupCondition(ConditionCode, CreateSqlServer());
        }

        /// <summary>
        /// This string overload finds a row by its Condition text; the int overload above finds one
        /// by ConditionCode.
        /// </summary>
        public LookupCondition SelectLookupCondition(string Condition)
        {
            return SelectLookupCondition(Condition, CreateSqlServer());
        }

        public void CreateLookupCondition(LookupCondition lookupconditionIn)
        {
            CreateLookupCondition(lookupconditionIn, CreateSqlServer());
        }

        public void UpdateLookupCondition(LookupCondition lookupconditionIn)
        {
            UpdateLookupCondition(lookupconditionIn, CreateSqlServer());
        }

        public void DeleteLookupCondition(int ConditionCode)
        {
            DeleteLookupCondition(ConditionCode, CreateSqlServer());
        }

        /// <summary>
        /// Builds a LookupCondition from one row that must contain all eleven columns, because the
        /// DataRow indexer throws for a missing column name. The three select methods repeat this
        /// mapping inline instead of calling it, so a column change has to be made in all four
        /// places.
        /// </summary>
        public LookupCondition DataRowToLookupCondition(DataRow myRow)
        {
            return new LookupCondition
                        {
                            AllowPriorityCode = ConvertAdapter.ToBoolean(myRow["AllowPriorityCode"]),
                            Condition = ConvertAdapter.ToString(myRow["Condition"]),
                            ConditionCode = ConvertAdapter.ToInt32(myRow["ConditionCode"]),
                            Default = ConvertAdapter.ToBoolean(myRow["Default"]),
                            LongDescription = ConvertAdapter.ToString(myRow["LongDescription"]),
                            LongLife = ConvertAdapter.ToBoolean(myRow["LongLife"]),
                            MaximumLife = ConvertAdapter.ToInt16(myRow["MaximumLife"]),
                            MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]),
                            MinimumLife = ConvertAdapter.ToInt16(myRow["MinimumLife"]),
                            PercentOfComponentLife = ConvertAdapter.ToInt16(myRow["PercentOfComponentLife"]),
                            ShortDescription = ConvertAdapter.ToString(myRow["ShortDescription"])
                        };
        }

        /// <summary>
        /// Reads the whole table into a list of LookupCondition. An empty table gives an empty
        /// list, and callers must cast each element from object.
        /// </summary>
        public ArrayList SelectMultipleLookupCondition(SQLServer server)
        {
            ArrayList items = new ArrayList();
            // No where or order by clause is used, so every condition code comes back. MenuOrder
            // is only copied onto each object and does not order the rows here.
            string query = "select [AllowPriorityCode],[Condition],[ConditionCode],[Default],[LongDescription],[LongLife],[MaximumLife],[MenuOrder],[MinimumLife],[PercentOfComponentLife],[ShortDescription] from [Lookup - Condition Codes];";
            try
            {
                DataTable dt = server.GetDataTable(query);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow row = dt.Rows[i];
                    LookupCondition lookupconditionInfo = new LookupCondition();
                            lookupconditionInfo.AllowPriorityCode = ConvertAdapter.ToBoolean(row["AllowPriorityCode"]);
                            lookupconditionInfo.Condition = ConvertAdapter.ToString(row["Condition"]);
                            lookupconditionInfo.ConditionCode = ConvertAdapter.ToInt32(row["ConditionCode"]);
                            lookupconditionInfo.Default = ConvertAdapter.ToBoolean(row["Default"]);
                            lookupconditionInfo.LongDescription = ConvertAdapter.ToString(row["LongDescription"]);
                            lookupconditionInfo.LongLife = ConvertAdapter.ToBoolean(row["LongLife"]);
                            // MaximumLife, MenuOrder, MinimumLife and PercentOfComponentLife are
                            // converted with ToInt16, while ConditionCode is converted with
                            // ToInt32.
                            lookupconditionInfo.MaximumLife = ConvertAdapter.ToInt16(row["MaximumLife"]);
                            lookupconditionInfo.MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]);
                            lookupconditionInfo.MinimumLife = ConvertAdapter.ToInt16(row["MinimumLife"]);
                            lookupconditionInfo.PercentOfComponentLife = ConvertAdapter.ToInt16(row["PercentOfComponentLife"]);
                            lookupconditionInfo.ShortDescription = ConvertAdapter.ToString(row["ShortDescription"]);
                    items.Add(lookupconditionInfo);
                }

                return items;
            }
            catch (System.Exception ex)
            {
                // Conversion failures inside the loop land here too, so a bad value in any row
                // aborts the whole read with the query attached.
                throw new DataAccessException(query, ex);
            }
        }

        public LookupCondition SelectLookupCondition(int ConditionCode, SQLServer server)
        {
            // The integer is appended directly: code 3 ends the query with "where [ConditionCode]
            // = 3;".
            string query = "select [AllowPriorityCode],[Condition],[ConditionCode],[Default],[LongDescription],[LongLife],[MaximumLife],[MenuOrder],[MinimumLife],[PercentOfComponentLife],[ShortDescription] from [Lookup - Condition Codes] where [ConditionCode] = " + ConditionCode + ";";
            try
            {
                DataRow row = server.GetDataRow(query);
                // When no row matches, the method returns null; callers must handle that before
                // using the result.
                if (row == null)
                    return null;

                return new LookupCondition
                    {
                            AllowPriorityCode = ConvertAdapter.ToBoolean(row["AllowPriorityCode"]),
                            Condition = ConvertAdapter.ToString(row["Condition"]),
                            ConditionCode = ConvertAdapter.ToInt32(row["ConditionCode"]),
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            LongDescription = ConvertAdapter.ToString(row["LongDescription"]),
                            LongLife = ConvertAdapter.ToBoolean(row["LongLife"]),
                            MaximumLife = ConvertAdapter.ToInt16(row["MaximumLife"]),
                            MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]),
                            MinimumLife = ConvertAdapter.ToInt16(row["MinimumLife"]),
                            PercentOfComponentLife = ConvertAdapter.ToInt16(row["PercentOfComponentLife"]),
                            ShortDescription = ConvertAdapter.ToString(row["ShortDescription"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public LookupCondition SelectLookupCondition(string Condition, SQLServer server)
        {
            // The Condition text goes through SqlHelpers.SafeSqlLiteral and sits inside single
            // quotes. If the text is stored more than once, only the row GetDataRow returns
            // becomes an object.
            string query = "select [AllowPriorityCode],[Condition],[ConditionCode],[Default],[LongDescription],[LongLife],[MaximumLife],[MenuOrder],[MinimumLife],[PercentOfComponentLife],[ShortDescription] from [Lookup - Condition Codes] where [Condition] = '" + SqlHelpers.SafeSqlLiteral(Condition) + "';";
            try
            {
                DataRow row = server.GetDataRow(query);
                if (row == null)
                    return null;

                return new LookupCondition
                    {
                            AllowPriorityCode = ConvertAdapter.ToBoolean(row["AllowPriorityCode"]),
                            Condition = ConvertAdapter.ToString(row["Condition"]),
                            ConditionCode = ConvertAdapter.ToInt32(row["ConditionCode"]),
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            LongDescription = ConvertAdapter.ToString(row["LongDescription"]),
                            LongLife = ConvertAdapter.ToBoolean(row["LongLife"]),
                            MaximumLife = ConvertAdapter.ToInt16(row["MaximumLife"]),
                            MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]),
                            MinimumLife = ConvertAdapter.ToInt16(row["MinimumLife"]),
                            PercentOfComponentLife = ConvertAdapter.ToInt16(row["PercentOfComponentLife"]),
                            ShortDescription = ConvertAdapter.ToString(row["ShortDescription"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void CreateLookupCondition(LookupCondition lookupconditionIn, SQLServer server)
        {
            // Ten columns are listed, and their values follow in the same order. ConditionCode is
            // left out, so the value on lookupconditionIn is ignored. The three text fields go
            // through SafeSqlLiteral, the three flags through ConvertBooleanToBit, and the four
            // short numbers are concatenated as digits. A new column needs an entry at the same
            // position in both lists.
            string query = "insert into [Lookup - Condition Codes] ([AllowPriorityCode],[Condition],[Default],[LongDescription],[LongLife],[MaximumLife],[MenuOrder],[MinimumLife],[PercentOfComponentLife],[ShortDescription]) values (" + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.AllowPriorityCode) + ", '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.Condition) + "' , " + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.Default) + ", '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.LongDescription) + "' , " + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.LongLife) + ", " + lookupconditionIn.MaximumLife + ", " + lookupconditionIn.MenuOrder + ", " + lookupconditionIn.MinimumLife + ", " + lookupconditionIn.PercentOfComponentLife + ", '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.ShortDescription) + "' )";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void UpdateLookupCondition(LookupCondition lookupconditionIn, SQLServer server)
        {
            // Writes all ten non-key columns of the row whose ConditionCode equals
            // lookupconditionIn.ConditionCode. The key itself is never changed. In SQL, a code
            // that matches no row changes nothing.
            string query = "update [Lookup - Condition Codes] set [AllowPriorityCode] = " + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.AllowPriorityCode) + ", [Condition] = '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.Condition) + "' , [Default] = " + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.Default) + ", [LongDescription] = '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.LongDescription) + "' , [LongLife] = " + SqlHelpers.ConvertBooleanToBit(lookupconditionIn.LongLife) + ", [MaximumLife] = " + lookupconditionIn.MaximumLife + ", [MenuOrder] = " + lookupconditionIn.MenuOrder + ", [MinimumLife] = " + lookupconditionIn.MinimumLife + ", [PercentOfComponentLife] = " + lookupconditionIn.PercentOfComponentLife + ", [ShortDescription] = '" + SqlHelpers.SafeSqlLiteral(lookupconditionIn.ShortDescription) + "'  where [ConditionCode] = " + lookupconditionIn.ConditionCode + ";";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void DeleteLookupCondition(int ConditionCode, SQLServer server)
        {
            // Deletes rows whose ConditionCode equals the argument. In SQL, a missing code deletes
            // nothing.
            string query = "delete from [Lookup - Condition Codes] where [ConditionCode] = " + ConditionCode + ";";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                // Like every method here, this rethrows with the exact SQL text, which is what
                // callers see in the DataAccessException.
                throw new DataAccessException(query, ex);
            }
        }

    }
}

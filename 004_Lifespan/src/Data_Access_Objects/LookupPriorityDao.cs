/*
 * Gives create, read, update and delete access to [Lookup - Priority Codes], converting between
 * its six columns and LookupPriority objects. Short overloads create a SQLServer through
 * CreateSqlServer and forward to overloads that take one. Those overloads build SQL by string
 * concatenation, run it, and rethrow any error as a DataAccessException that holds the query text.
 * Single-row reads look up a row by PriorityCode or by Priority text, and return null when none
 * matches.
 */
using System.Data;
using System.Collections;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using static Lifespan.Core.Utilities;

namespace Lifespan.Data_Access_Objects
{
    public class LookupPriorityDao
    {
        /// <summary>
        /// The constructor sets nothing. Every call takes its server from its argument or from
        /// CreateSqlServer.
        /// </summary>
        public LookupPriorityDao()
        { }

        /// <summary>
        /// The six short overloads down to DeleteLookupPriority add only a server, so their results
        /// and exceptions are those of the SQLServer overloads below.
        /// </summary>
        public ArrayList SelectMultipleLookupPriority()
        {
            return SelectMultipleLookupPriority(CreateSqlServer());
        }

        public LookupPriority SelectLookupPriority(int PriorityCode)
        {
            return SelectLookupPriority(PriorityCode, CreateSqlServer());
        }

        public LookupPriority SelectLookupPriority(string Priority)
        {
            return SelectLookupPriority(Priority, CreateSqlServer());
        }

        public void CreateLookupPriority(LookupPriority lookuppriorityIn)
        {
            CreateLookupPriority(lookuppriorityIn, CreateSqlServer());
        }

        public void UpdateLookupPriority(LookupPriority lookuppriorityIn)
        {
            UpdateLookupPriority(lookuppriorityIn, CreateSqlServer());
        }

        public void DeleteLookupPriority(int PriorityCode)
        {
            DeleteLookupPriority(PriorityCode, CreateSqlServer());
        }

        /// <summary>
        /// Builds a LookupPriority from a row holding all six columns; the indexer throws for any
        /// that is missing. The select methods below repeat this mapping inline, so any column
        /// change has to be made in each of them as well.
        /// </summary>
        public LookupPriority DataRowToLookupPriority(DataRow myRow)
        {
            return new LookupPriority
                        {
                            Default = ConvertAdapter.ToBoolean(myRow["Default"]),
                            LongDescription = ConvertAdapter.ToString(myRow["LongDescription"]),
                            MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]),
                            Priority = ConvertAdapter.ToString(myRow["Priority"]),
                            PriorityCode = ConvertAdapter.ToInt32(myRow["PriorityCode"]),
                            ShortDescription = ConvertAdapter.ToString(myRow["ShortDescription"])
                        };
        }

        public ArrayList SelectMultipleLookupPriority(SQLServer server)
        {
            ArrayList items = new ArrayList();
            // No filter and no order by clause are used, so every priority code is returned, and
            // MenuOrder does not sort the result.
            string query = "select [Default],[LongDescription],[MenuOrder],[Priority],[PriorityCode],[ShortDescription] from [Lookup - Priority Codes];";
            try
            {
                DataTable dt = server.GetDataTable(query);
                // An empty table yields an empty list. The ArrayList stores each LookupPriority as
                // object.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow row = dt.Rows[i];
                    LookupPriority lookuppriorityInfo = new LookupPriority();
                            lookuppriorityInfo.Default = ConvertAdapter.ToBoolean(row["Default"]);
                            lookuppriorityInfo.LongDescription = ConvertAdapter.ToString(row["LongDescription"]);
                            // MenuOrder is read with ToInt16 and PriorityCode with ToInt32,
                            // matching the member types that the insert and update statements
                            // write back.
                            lookuppriorityInfo.MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]);
                            lookuppriorityInfo.Priority = ConvertAdapter.ToString(row["Priority"]);
                            lookuppriorityInfo.PriorityCode = ConvertAdapter.ToInt32(row["PriorityCode"]);
                            lookuppriorityInfo.ShortDescription = ConvertAdapter.ToString(row["ShortDescription"]);
                    items.Add(lookuppriorityInfo);
                }

                return items;
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public LookupPriority SelectLookupPriority(int PriorityCode, SQLServer server)
        {
            // The integer is concatenated directly: code 2 ends the query with "where
            // [PriorityCode] = 2;".
            string query = "select [Default],[LongDescription],[MenuOrder],[Priority],[PriorityCode],[ShortDescription] from [Lookup - Priority Codes] where [PriorityCode] = " + PriorityCode + ";";
            try
            {
                DataRow row = server.GetDataRow(query);
                // No matching row yields null, not an exception.
                if (row == null)
                    return null;

                return new LookupPriority
                    {
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            LongDescription = ConvertAdapter.ToString(row["LongDescription"]),
                            MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]),
                            Priority = ConvertAdapter.ToString(row["Priority"]),
                            PriorityCode = ConvertAdapter.ToInt32(row["PriorityCode"]),
                            ShortDescription = ConvertAdapter.ToString(row["ShortDescription"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public LookupPriority SelectLookupPriority(string Priority, SQLServer server)
        {
            // The Priority text goes through SqlHelpers.SafeSqlLiteral inside single quotes. If it
            // is stored more than once, only one row becomes an object.
            string query = "select [Default],[LongDescription],[MenuOrder],[Priority],[PriorityCode],[ShortDescription] from [Lookup - Priority Codes] where [Priority] = '" + SqlHelpers.SafeSqlLiteral(Priority) + "';";
            try
            {
                DataRow row = server.GetDataRow(query);
                if (row == null)
                    return null;

                return new LookupPriority
                    {
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            LongDescription = ConvertAdapter.ToString(row["LongDescription"]),
                            MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]),
                            Priority = ConvertAdapter.ToString(row["Priority"]),
                            PriorityCode = ConvertAdapter.ToInt32(row["PriorityCode"]),
                            ShortDescription = ConvertAdapter.ToString(row["ShortDescription"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void CreateLookupPriority(LookupPriority lookuppriorityIn, SQLServer server)
        {
            // Five columns are listed, with values in the same order. PriorityCode is left out, so
            // the value on lookuppriorityIn is ignored and the new code is not returned. The three
            // text fields are escaped through SafeSqlLiteral, and Default goes through
            // ConvertBooleanToBit.
            string query = "insert into [Lookup - Priority Codes] ([Default],[LongDescription],[MenuOrder],[Priority],[ShortDescription]) values (" + SqlHelpers.ConvertBooleanToBit(lookuppriorityIn.Default) + ", '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.LongDescription) + "' , " + lookuppriorityIn.MenuOrder + ", '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.Priority) + "' , '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.ShortDescription) + "' )";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void UpdateLookupPriority(LookupPriority lookuppriorityIn, SQLServer server)
        {
            // Writes all five non-key columns of the row whose PriorityCode equals
            // lookuppriorityIn.PriorityCode. In SQL, a code that matches no row updates nothing.
            string query = "update [Lookup - Priority Codes] set [Default] = " + SqlHelpers.ConvertBooleanToBit(lookuppriorityIn.Default) + ", [LongDescription] = '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.LongDescription) + "' , [MenuOrder] = " + lookuppriorityIn.MenuOrder + ", [Priority] = '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.Priority) + "' , [ShortDescription] = '" + SqlHelpers.SafeSqlLiteral(lookuppriorityIn.ShortDescription) + "'  where [PriorityCode] = " + lookuppriorityIn.PriorityCode + ";";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public void DeleteLookupPriority(int PriorityCode, SQLServer server)
        {
            // Deletes by PriorityCode only; a code that is absent removes nothing.
            string query = "delete from [Lookup - Priority Codes] where [PriorityCode] = " + PriorityCode + ";";
            try
            {
                server.Execute(query);
            }
            catch (System.Exception ex)
            {
                // The rethrown DataAccessException carries this delete statement, so the failing
                // code value can be read from the exception.
                throw new DataAccessException(query, ex);
            }
        }

    }
}

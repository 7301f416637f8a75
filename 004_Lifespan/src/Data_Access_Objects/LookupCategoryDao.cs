/*
 * Reads and writes four lookup tables that share one layout, choosing the table and its column
 * names from a MaintenanceCategoryDescription value. Each public operation has a short overload
 * that gets a SQLServer from CreateSqlServer and passes it to a longer overload, so callers that
 * already hold a server can supply it instead. The longer overloads build a SQL string, run it
 * through GetDataTable, GetDataRow or Execute, and turn result rows into LookupCategory objects.
 * Column names are the enum's name with "Code" or "Name" appended, and GetTableName supplies the
 * table.
 */
using System.Data;
using System.Collections;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using static Lifespan.Core.Utilities;

namespace Lifespan.Data_Access_Objects
{
    public class LookupCategoryDao
	{
	    /// <summary>
	    /// The class keeps no fields, so one instance can serve any category and any number of
	    /// calls; each call gets its server from its argument or from CreateSqlServer.
	    /// </summary>
	    public LookupCategoryDao()
		{ }

        /// <summary>
        /// Each short overload from here to DeleteLookupCategory only adds a server from
        /// CreateSqlServer; its result, null cases and exceptions are those of the matching
        /// overload that takes a SQLServer.
        /// </summary>
        public ArrayList SelectMultipleLookupCategory(MaintenanceCategoryDescription CategoryDescription)
		{
		    return SelectMultipleLookupCategory(CategoryDescription, CreateSqlServer());
		}

        public LookupCategory SelectDefaultCategory(MaintenanceCategoryDescription CategoryDescription)
        {
            return SelectDefaultCategory(CategoryDescription, CreateSqlServer());
        }

        public LookupCategory SelectLookupCategory(MaintenanceCategoryDescription CategoryDescription, int CategoryCode)
        {
            return SelectLookupCategory(CategoryDescription, CategoryCode, CreateSqlServer());
        }

        /// <summary>
        /// This overload is picked when a string is passed, and it matches on the Name column; the
        /// int overload above matches on the Code column.
        /// </summary>
        public LookupCategory SelectLookupCategory(MaintenanceCategoryDescription CategoryDescription, string Category)
		{
		    return SelectLookupCategory(CategoryDescription, Category, CreateSqlServer());
		}

        public void CreateLookupCategory(MaintenanceCategoryDescription CategoryDescription, LookupCategory lookupcategoryIn)
		{
		    CreateLookupCategory(CategoryDescription, lookupcategoryIn, CreateSqlServer());
		}

        public void UpdateLookupCategory(MaintenanceCategoryDescription CategoryDescription, LookupCategory lookupcategoryIn)
		{
		    UpdateLookupCategory(CategoryDescription, lookupcategoryIn, CreateSqlServer());
		}

        public void DeleteLookupCategory(MaintenanceCategoryDescription CategoryDescription, int CategoryCode)
		{
		    DeleteLookupCategory(CategoryDescription, CategoryCode, CreateSqlServer());
		}

        /// <summary>
        /// Maps each of the four enum values to a table name without brackets; the callers add the
        /// square brackets. Any other value, such as an integer cast to the enum, throws a plain
        /// System.Exception. Every query method calls this while building its string, before
        /// entering its try block, so that exception reaches callers unwrapped and not as a
        /// DataAccessException.
        /// </summary>
        public string GetTableName(MaintenanceCategoryDescription CategoryDescription)
        {
            switch (CategoryDescription)
            {
                case MaintenanceCategoryDescription.Category1:
                    return "Lookup - Category 1";
                case MaintenanceCategoryDescription.Category2:
                    return "Lookup - Category 2";
                case MaintenanceCategoryDescription.Category3:
                    return "Lookup - Category 3";
                case MaintenanceCategoryDescription.Category4:
                    return "Lookup - Category 4";
                default:
                    throw new System.Exception("Unexpected Problem: Category Description '" + CategoryDescription.ToString() + "' not recognised.");
            }
        }

        public ArrayList SelectMultipleLookupCategory(MaintenanceCategoryDescription CategoryDescription, SQLServer server)
		{
		    ArrayList items = new ArrayList();
		    // For Category2 this selects Category2Code, Category2Name, Default and Marked from
		    // [Lookup - Category 2]. There is no where or order by clause, so every row comes
		    // back, in the order the server returns them.
		    string query = "select [" + CategoryDescription.ToString() + "Code],[" + CategoryDescription.ToString() + "Name],[Default],[Marked] from [" + GetTableName(CategoryDescription) + "];";
		    try
		    {
		        DataTable dt = server.GetDataTable(query);
		        // An empty table yields an empty list, never null. The ArrayList holds each
		        // LookupCategory as object, so callers must cast the elements.
		        for (int i = 0; i < dt.Rows.Count; i++)
		        {
		            DataRow row = dt.Rows[i];
		            LookupCategory lookupcategoryInfo = new LookupCategory();
		                    // Fields are read by the same enum-derived names used in the select
		                    // list, so a change to a column name has to be made in both places.
		                    lookupcategoryInfo.CategoryCode = ConvertAdapter.ToInt32(row[CategoryDescription.ToString() + "Code"]);
		                    lookupcategoryInfo.CategoryName = ConvertAdapter.ToString(row[CategoryDescription.ToString() + "Name"]);
		                    lookupcategoryInfo.Default = ConvertAdapter.ToBoolean(row["Default"]);
		                    lookupcategoryInfo.Marked = ConvertAdapter.ToBoolean(row["Marked"]);
		            items.Add(lookupcategoryInfo);
		        }

		        return items;
		    }
		    catch (System.Exception ex)
		    {
		        // Errors from the server call and from any ConvertAdapter conversion end up here
		        // and are rethrown with the query text, so the failing SQL travels with the
		        // exception.
		        throw new DataAccessException(query, ex);
		    }
		}

        public LookupCategory SelectDefaultCategory(MaintenanceCategoryDescription CategoryDescription, SQLServer server)
        {
            // Filters on [Default] = 1. Only the one row that GetDataRow returns becomes an
            // object, even when several rows carry the flag.
            string query = "select [" + CategoryDescription.ToString() + "Code],[" + CategoryDescription.ToString() + "Name],[Default],[Marked] from [" + GetTableName(CategoryDescription) + "] where [Default] = 1;";
            try
            {
                DataRow row = server.GetDataRow(query);
                // No matching row gives null, not an exception, so callers must check the result.
                if (row == null)
                    return null;

                return new LookupCategory
                    {
                            CategoryCode = ConvertAdapter.ToInt32(row[CategoryDescription.ToString() + "Code"]),
                            CategoryName = ConvertAdapter.ToString(row[CategoryDescription.ToString() + "Name"]),
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            Marked = ConvertAdapter.ToBoolean(row["Marked"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public LookupCategory SelectLookupCategory(MaintenanceCategoryDescription CategoryDescription, int CategoryCode, SQLServer server)
        {
            // The code is concatenated as an integer: code 7 on Category1 ends the query with
            // "where [Category1Code] = 7;".
            string query = "select [" + CategoryDescription.ToString() + "Code],[" + CategoryDescription.ToString() + "Name],[Default],[Marked] from [" + GetTableName(CategoryDescription) + "] where [" + CategoryDescription.ToString() + "Code] = " + CategoryCode + ";";
            try
            {
                DataRow row = server.GetDataRow(query);
                if (row == null)
                    return null;

                return new LookupCategory
                    {
                            CategoryCode = ConvertAdapter.ToInt32(row[CategoryDescription.ToString() + "Code"]),
                            CategoryName = ConvertAdapter.ToString(row[CategoryDescription.ToString() + "Name"]),
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            Marked = ConvertAdapter.ToBoolean(row["Marked"])
                    };
            }
            catch (System.Exception ex)
            {
                throw new DataAccessException(query, ex);
            }
        }

        public LookupCategory SelectLookupCategory(MaintenanceCategoryDescription CategoryDescription, string Category, SQLServer server)
		{
		    // The name goes through SqlHelpers.SafeSqlLiteral and is then placed inside single
		    // quotes. Only one row becomes an object even if the name is stored twice.
		    string query = "select [" + CategoryDescription.ToString() + "Code],[" + CategoryDescription.ToString() + "Name],[Default],[Marked] from [" + GetTableName(CategoryDescription) + "] where [" + CategoryDescription.ToString() + "Name] = '" + SqlHelpers.SafeSqlLiteral(Category) + "';";
		    try
		    {
		        DataRow row = server.GetDataRow(query);
                if (row == null)
                    return null;
		
		        return new LookupCategory
		            {
                            CategoryCode = ConvertAdapter.ToInt32(row[CategoryDescription.ToString() + "Code"]),
                            CategoryName = ConvertAdapter.ToString(row[CategoryDescription.ToString() + "Name"]),
                            Default = ConvertAdapter.ToBoolean(row["Default"]),
                            Marked = ConvertAdapter.ToBoolean(row["Marked"])
		            };
		    }
		    catch (System.Exception ex)
		    {
		        throw new DataAccessException(query, ex);
		    }
		}

        public void CreateLookupCategory(MaintenanceCategoryDescription CategoryDescription, LookupCategory lookupcategoryIn, SQLServer server)
		{
		    // The code column is not in the insert list, so lookupcategoryIn.CategoryCode is
		    // ignored and the new row's code is not read back. Both flags are written as the text
		    // ConvertBooleanToBit returns. Setting Default here leaves the flags on other rows
		    // unchanged.
		    string query = "insert into [" + GetTableName(CategoryDescription) + "] ([" + CategoryDescription.ToString() + "Name],[Default],[Marked]) values ('" + SqlHelpers.SafeSqlLiteral(lookupcategoryIn.CategoryName) + "' , " + SqlHelpers.ConvertBooleanToBit(lookupcategoryIn.Default) + ", " + SqlHelpers.ConvertBooleanToBit(lookupcategoryIn.Marked) + ")";
		    try
		    {
		        server.Execute(query);
		    }
		    catch (System.Exception ex)
		    {
		        throw new DataAccessException(query, ex);
		    }
		}
		
		public void UpdateLookupCategory(MaintenanceCategoryDescription CategoryDescription, LookupCategory lookupcategoryIn, SQLServer server)
		{
		    // Rewrites the name, Default and Marked on the row whose code equals
		    // lookupcategoryIn.CategoryCode. The code itself is never changed. In SQL, a code that
		    // matches no row updates nothing.
		    string query = "update [" + GetTableName(CategoryDescription) + "] set [" + CategoryDescription.ToString() + "Name] = '" + SqlHelpers.SafeSqlLiteral(lookupcategoryIn.CategoryName) + "' , [Default] = " + SqlHelpers.ConvertBooleanToBit(lookupcategoryIn.Default) + ", [Marked] = " + SqlHelpers.ConvertBooleanToBit(lookupcategoryIn.Marked) + " where [" + CategoryDescription.ToString() + "Code] = " + lookupcategoryIn.CategoryCode + ";";
		    try
		    {
		        server.Execute(query);
		    }
		    catch (System.Exception ex)
		    {
		        throw new DataAccessException(query, ex);
		    }
		}

        public void DeleteLookupCategory(MaintenanceCategoryDescription CategoryDescription, int CategoryCode, SQLServer server)
		{
            // Removes rows whose code equals CategoryCode. In SQL, an absent code removes nothing.
            string query = "delete from [" + GetTableName(CategoryDescription) + "] where [" + CategoryDescription.ToString() + "Code] = " + CategoryCode + ";";
		    try
		    {
		        server.Execute(query);
		    }
		    catch (System.Exception ex)
		    {
		        throw new DataAccessException(query, ex);
		    }
		}

	}
}

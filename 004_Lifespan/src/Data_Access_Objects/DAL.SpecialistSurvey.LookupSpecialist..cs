using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Core;

namespace Lifespan.Data_Access_Objects
{
	public partial class SpecialistSurveyDao
	{
		#region Lookup Specialist - Lookup - Specialist Surveys - 2 - SelectMultiple
        /// <summary>
        /// Select multiple Lookup Surveys - Specialist Surveys objects from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>An array list of Lookup Specialist transfer objects.</returns>
        public ArrayList SelectMultipleLookupSpecialist( )

        {
            return SelectMultipleLookupSpecialist( Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select multiple Lookup Surveys - Specialist Surveys objects from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>An array list of Lookup Specialist transfer objects.</returns>
        public ArrayList SelectMultipleLookupSpecialist( SQLServer server )

        {
            ArrayList returnValue = new ArrayList();

            // The list is ordered by MenuOrder so that lists built from it appear in menu order.
            // Ties come back in database order.
            String sql = "select [Default],[MenuOrder],[NotSpecialist],[Specialist],[SpecialistCode] from [Lookup - Specialist Surveys - 2] order by [MenuOrder]";

            try
            {
                DataTable returnData = server.GetDataTable( sql );

                for ( int i=0; i < returnData.Rows.Count; i++ )
                {
                    DataRow row = returnData.Rows[i];
                    returnValue.Add( DataRowToLookupSpecialist( row ) );
                }

                return returnValue;
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Specialist - Lookup - Specialist Surveys - 2 - SelectMultiple



		#region Lookup Specialist - Lookup - Specialist Surveys - 2 - Select
        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Lookup Specialist transfer object.</returns>
        public LookupSpecialist SelectLookupSpecialist( Int32 SpecialistCode )

        {
            // This overload uses a new server object for this single call.
            return SelectLookupSpecialist( SpecialistCode, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Lookup Specialist transfer object.</returns>
        public LookupSpecialist SelectLookupSpecialist( Int32 SpecialistCode, SQLServer server )

        {
            String sql = "select [Default],[MenuOrder],[NotSpecialist],[Specialist],[SpecialistCode] from [Lookup - Specialist Surveys - 2] " +
                         @"where [SpecialistCode] = " + SpecialistCode + ";";

            try
            {
                DataRow returnData = server.GetDataRow( sql );
                
                // A code that is not found gives null, not an exception.
                if ( returnData == null )
                {
                    return null;
                }
                
                return DataRowToLookupSpecialist( returnData );
                
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Lookup Specialist transfer object.</returns>
        public LookupSpecialist SelectLookupSpecialist( String Specialist )

        {
            return SelectLookupSpecialist( Specialist, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Lookup Specialist transfer object.</returns>
        public LookupSpecialist SelectLookupSpecialist( String Specialist, SQLServer server )

        {
            // The match is on exact specialist text, the same text that survey records store in
            // their Specialist column.
            String sql = "select [Default],[MenuOrder],[NotSpecialist],[Specialist],[SpecialistCode] from [Lookup - Specialist Surveys - 2] " +
                         "where [Specialist] = '" + SqlHelpers.SafeSqlLiteral( Specialist ) + @"';";

            try
            {
                DataRow returnData = server.GetDataRow( sql );
                
                if ( returnData == null )
                {
                    return null;
                }
                
                return DataRowToLookupSpecialist( returnData );
                
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Specialist - Lookup - Specialist Surveys - 2 - Select

		
		#region Lookup Specialist - Lookup - Specialist Surveys - 2 - Create

        /// <summary>
        /// Create a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void CreateLookupSpecialist( LookupSpecialist lookupspecialistIn )

        {
            CreateLookupSpecialist( lookupspecialistIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Create a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void CreateLookupSpecialist( LookupSpecialist lookupspecialistIn, SQLServer server )

        {
            // SpecialistCode is omitted, so the database assigns it. The two flags are written
            // through ConvertBooleanToBit.
            String sql = @"insert into [Lookup - Specialist Surveys - 2] ([Default],[MenuOrder],[NotSpecialist],[Specialist]) values (" + 
SqlHelpers.ConvertBooleanToBit(lookupspecialistIn.Default) + @", " + lookupspecialistIn.MenuOrder + @", " + 
SqlHelpers.ConvertBooleanToBit(lookupspecialistIn.NotSpecialist) + @", '" + SqlHelpers.SafeSqlLiteral(lookupspecialistIn.Specialist) + @"' )";

            

            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Specialist - Lookup - Specialist Surveys - 2 - Create



		#region Lookup Specialist - Lookup - Specialist Surveys - 2 - Update
        /// <summary>
        /// Update a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void UpdateLookupSpecialist( LookupSpecialist lookupspecialistIn )

        {
            UpdateLookupSpecialist( lookupspecialistIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Update a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void UpdateLookupSpecialist( LookupSpecialist lookupspecialistIn, SQLServer server )

        {
            // Every column except the key is overwritten, located by SpecialistCode. Surveys keep
            // their own copy of the old Specialist text.
            String sql = @"update [Lookup - Specialist Surveys - 2] set [Default] = " + SqlHelpers.ConvertBooleanToBit(lookupspecialistIn.Default) + @", [MenuOrder] = " + lookupspecialistIn.MenuOrder + @", [NotSpecialist] = " + SqlHelpers.ConvertBooleanToBit(lookupspecialistIn.NotSpecialist) + @", [Specialist] = '" + SqlHelpers.SafeSqlLiteral(lookupspecialistIn.Specialist) + @"' where [SpecialistCode] = " + lookupspecialistIn.SpecialistCode + ";";
            
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Specialist - Lookup - Specialist Surveys - 2 - Update



		#region Lookup Specialist - Lookup - Specialist Surveys - 2 - Delete
        /// <summary>
        /// Delete a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void DeleteLookupSpecialist( Int32 SpecialistCode )

        {
            DeleteLookupSpecialist( SpecialistCode, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Delete a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void DeleteLookupSpecialist( Int32 SpecialistCode, SQLServer server )

        {
            // Surveys store the specialist as text, so deleting the lookup row does not remove or
            // change them.
            String sql = "delete from [Lookup - Specialist Surveys - 2] " +
                         "where [SpecialistCode] = " + SpecialistCode + ";";
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Specialist - Lookup - Specialist Surveys - 2 - Delete

        #region Private Methods
        public LookupSpecialist DataRowToLookupSpecialist( DataRow row )
        {
            return new LookupSpecialist
            {
                Default = ConvertAdapter.ToBoolean( row["Default"] ),
                MenuOrder = ConvertAdapter.ToInt16( row["MenuOrder"] ),
                NotSpecialist = ConvertAdapter.ToBoolean( row["NotSpecialist"] ),
                Specialist = ConvertAdapter.ToString( row["Specialist"] ),
                SpecialistCode = ConvertAdapter.ToInt32( row["SpecialistCode"] )
            };
        }

        /// <summary>
        /// This returns the code of the lookup row whose text is exactly '(Undefined)'. That row
        /// must exist.
        /// </summary>
        public int GetDefaultSpecialistCode()
        {
            return GetDefaultSpecialistCode( Core.Utilities.CreateSqlServer() );
        }

        public int GetDefaultSpecialistCode(SQLServer server)
        {
            string query = "select [SpecialistCode] from [Lookup - Specialist Surveys - 2] where [Specialist] = '(Undefined)';";

            try
            {
                // If the '(Undefined)' row is missing, GetDataRow gives null and indexing it
                // throws. That exception is then wrapped in a DataAccessException with the query
                // text.
                return ConvertAdapter.ToInt32(server.GetDataRow(query)[0]);
            }
            catch (Exception e)
            {
                throw new DataAccessException(query, e);
            }            
        }
        #endregion
    
    }
}

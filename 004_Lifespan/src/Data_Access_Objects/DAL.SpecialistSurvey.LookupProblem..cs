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
		#region Lookup Problem - Lookup - Specialist Surveys - 1 - SelectMultiple





        /// <summary>
        /// Select multiple Lookup Surveys - Specialist Surveys objects from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>An array list of Lookup Problem transfer objects.</returns>
        public ArrayList SelectMultipleLookupProblem( )

        {
            return SelectMultipleLookupProblem( Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select multiple Lookup Surveys - Specialist Surveys objects from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>An array list of Lookup Problem transfer objects.</returns>
        public ArrayList SelectMultipleLookupProblem( SQLServer server )

        {
            // An empty lookup table gives an empty list.
            ArrayList returnValue = new ArrayList();

            // There is no order by, so the rows come back in whatever order the database returns
            // them. Sort them in the caller if the order matters.
            String sql = "select [Problem],[ProblemCode] from [Lookup - Specialist Surveys - 1]";

            try
            {
                DataTable returnData = server.GetDataTable( sql );

                for ( int i=0; i < returnData.Rows.Count; i++ )
                {
                    returnValue.Add( DataRowToLookupProblem( returnData.Rows[i] ) );
                }

                return returnValue;
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Problem - Lookup - Specialist Surveys - 1 - SelectMultiple



		#region Lookup Problem - Lookup - Specialist Surveys - 1 - Select
        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Lookup Problem transfer object.</returns>
        public LookupProblem SelectLookupProblem( Int32 ProblemCode )

        {
            return SelectLookupProblem( ProblemCode, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Lookup Problem transfer object.</returns>
        public LookupProblem SelectLookupProblem( Int32 ProblemCode, SQLServer server )

        {
            // The lookup is by ProblemCode, which is the key used by the update and delete
            // statements.
            String sql = "select [Problem],[ProblemCode] from [Lookup - Specialist Surveys - 1] " +
                         @"where [ProblemCode] = " + ProblemCode + ";";

            try
            {
                DataRow returnData = server.GetDataRow( sql );
                
                // A code that is not found gives null, not an exception.
                if ( returnData == null )
                {
                    return null;
                }
                
                return DataRowToLookupProblem( returnData );
                
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Lookup Problem transfer object.</returns>
        public LookupProblem SelectLookupProblem( String Problem )

        {
            return SelectLookupProblem( Problem, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Lookup Surveys - Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Lookup Problem transfer object.</returns>
        public LookupProblem SelectLookupProblem( String Problem, SQLServer server )

        {
            // The match is on exact problem text. Survey records store the problem as text, so
            // this is how a survey's problem is turned back into a lookup entry.
            String sql = "select [Problem],[ProblemCode] from [Lookup - Specialist Surveys - 1] " +
                         "where [Problem] = '" + SqlHelpers.SafeSqlLiteral( Problem ) + @"';";

            try
            {
                DataRow returnData = server.GetDataRow( sql );
                
                if ( returnData == null )
                {
                    return null;
                }
                
                return DataRowToLookupProblem( returnData );
                
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Problem - Lookup - Specialist Surveys - 1 - Select

		
		#region Lookup Problem - Lookup - Specialist Surveys - 1 - Create

        /// <summary>
        /// Create a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void CreateLookupProblem( LookupProblem lookupproblemIn )

        {
            CreateLookupProblem( lookupproblemIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Create a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void CreateLookupProblem( LookupProblem lookupproblemIn, SQLServer server )

        {
            // Only Problem is inserted, and ProblemCode is assigned by the database. Any
            // ProblemCode set on the object is ignored.
            String sql = @"insert into [Lookup - Specialist Surveys - 1] ([Problem]) values ('" + SqlHelpers.SafeSqlLiteral(lookupproblemIn.Problem) + @"' )";

            

            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Problem - Lookup - Specialist Surveys - 1 - Create



		#region Lookup Problem - Lookup - Specialist Surveys - 1 - Update
        /// <summary>
        /// Update a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void UpdateLookupProblem( LookupProblem lookupproblemIn )

        {
            UpdateLookupProblem( lookupproblemIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Update a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void UpdateLookupProblem( LookupProblem lookupproblemIn, SQLServer server )

        {
            // Only the text changes, located by ProblemCode. Survey rows keep the old text in
            // their own Problem column, so renaming here does not change them.
            String sql = @"update [Lookup - Specialist Surveys - 1] set [Problem] = '" + SqlHelpers.SafeSqlLiteral(lookupproblemIn.Problem) + @"' where [ProblemCode] = " + lookupproblemIn.ProblemCode + ";";
            
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Problem - Lookup - Specialist Surveys - 1 - Update



		#region Lookup Problem - Lookup - Specialist Surveys - 1 - Delete
        /// <summary>
        /// Delete a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void DeleteLookupProblem( Int32 ProblemCode )

        {
            DeleteLookupProblem( ProblemCode, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Delete a Lookup Surveys - Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void DeleteLookupProblem( Int32 ProblemCode, SQLServer server )

        {
            // Survey records hold the problem as text rather than this code, so deleting a lookup
            // entry leaves existing surveys as they are.
            String sql = "delete from [Lookup - Specialist Surveys - 1] " +
                         "where [ProblemCode] = " + ProblemCode + ";";
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Lookup Problem - Lookup - Specialist Surveys - 1 - Delete

        #region Private Methods
        /// <summary>
        /// Both column names must appear in every select above that feeds this mapping.
        /// </summary>
        public LookupProblem DataRowToLookupProblem( DataRow row )
        {
            return new LookupProblem
            {
                Problem = ConvertAdapter.ToString( row["Problem"] ),
                ProblemCode = ConvertAdapter.ToInt32( row["ProblemCode"] )
            };
        }
        #endregion
    
    }
}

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
		#region Specialist Survey - Specialist Surveys - Constructors

		/// <summary>
		/// The class holds no state. Each overload without a server argument opens its own
		/// connection through Utilities.CreateSqlServer, so a caller that wants several calls on
		/// one connection must pass the server itself.
		/// </summary>
		public SpecialistSurveyDao() {}

		#endregion Specialist Survey - Specialist Surveys - Constructors
        
		

		#region Specialist Survey - Specialist Surveys - SelectMultiple
        /// <summary>
        /// Select multiple Specialist Surveys objects from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>An array list of Specialist Survey transfer objects.</returns>
        public ArrayList SelectMultipleSpecialistSurvey( Int32 PropertyCode )

        {
            // This convenience overload uses a new server object for this single call.
            return SelectMultipleSpecialistSurvey( PropertyCode, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select multiple Specialist Surveys objects from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>An array list of Specialist Survey transfer objects.</returns>
        public ArrayList SelectMultipleSpecialistSurvey( Int32 PropertyCode, SQLServer server )

        {
            // If the property has no surveys, an empty list is returned rather than null.
            ArrayList returnValue = new ArrayList();

            // PropertyCode is an Int32, so the concatenation can only add digits. The column list
            // must keep every name that DataRowToSpecialistSurvey reads, or the mapping throws
            // when it indexes the row.
            String sql = "select [Description],[Problem],[PropertyCode],[Specialist],[SpecialistCode], [Updated], " +
                "[SurveyorName], [SurveyDate], [Cost] from [Surveys - Specialist Surveys] " +
                         @"where [PropertyCode] = " + PropertyCode + ";";

            try
            {
                DataTable returnData = server.GetDataTable( sql );

                for ( int i=0; i < returnData.Rows.Count; i++ )
                {
                    returnValue.Add( DataRowToSpecialistSurvey( returnData.Rows[i] ) );
                }

                return returnValue;
            }
            catch ( Exception exceptionInfo )
            {
                // Any failure, whether in the query or in the row mapping, is rethrown with the
                // SQL text attached, so the statement can be seen in the error.
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Specialist Survey - Specialist Surveys - SelectMultiple



		#region Specialist Survey - Specialist Surveys - Select
        /// <summary>
        /// Select a Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Specialist Survey transfer object.</returns>
        public SpecialistSurvey SelectSpecialistSurvey( Int32 SpecialistCode )

        {
            return SelectSpecialistSurvey( SpecialistCode, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Specialist Survey transfer object.</returns>
        public SpecialistSurvey SelectSpecialistSurvey( Int32 SpecialistCode, SQLServer server )

        {
            // SpecialistCode is the record key here, and the same key is used by the update and
            // delete statements.
            String sql = "select [Description],[Problem],[PropertyCode],[Specialist],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate]," +
                " [Cost] from [Surveys - Specialist Surveys] " +
                         @"where [SpecialistCode] = " + SpecialistCode + ";";
            
            try
            {
                DataRow returnData = server.GetDataRow( sql );

                // GetDataRow gives null when nothing matches. Callers get null back and must check
                // for it before use.
                if (returnData == null)
                {
                    return null;                    
                }

                return DataRowToSpecialistSurvey( returnData );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
        /// <summary>
        /// Select a Specialist Surveys object from the database on an InculdeChildren = false basis.
        /// </summary>
        /// <returns>A Specialist Survey transfer object.</returns>
        public SpecialistSurvey SelectSpecialistSurvey( Int32 PropertyCode, String Problem, String Specialist )

        {
            return SelectSpecialistSurvey( PropertyCode, Problem, Specialist, Utilities.CreateSqlServer() );
        }

        /// <summary>
        /// Select a Specialist Surveys object from the database on an InculdeChildren = true basis.
        /// </summary>
        /// <returns>A Specialist Survey transfer object.</returns>
        public SpecialistSurvey SelectSpecialistSurvey( Int32 PropertyCode, String Problem, String Specialist, SQLServer server )

        {
            // This finds a survey by its natural combination of property, problem text and
            // specialist text. Both strings pass through SafeSqlLiteral before they are placed
            // inside the quotes. The match is on exact stored text, not on lookup codes.
            string sql = "select [Description],[Problem],[PropertyCode],[Specialist],[SpecialistCode], [Updated], " +
                "[SurveyorName], [SurveyDate], [Cost] " +
                "from [Surveys - Specialist Surveys] " +
                         "where [PropertyCode] = " + PropertyCode + " and [Problem] = '" + SqlHelpers.SafeSqlLiteral( Problem ) + @"' and [Specialist] = '" + SqlHelpers.SafeSqlLiteral( Specialist ) + @"';";

            try
            {
                DataRow returnData = server.GetDataRow( sql );

                if ( returnData == null )
                {
                    return null;
                }

                return DataRowToSpecialistSurvey( returnData );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
            
        }
		#endregion Specialist Survey - Specialist Surveys - Select

		
		#region Specialist Survey - Specialist Surveys - Create

        /// <summary>
        /// Create a Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void CreateSpecialistSurvey( SpecialistSurvey specialistsurveyIn )

        {
            CreateSpecialistSurvey( specialistsurveyIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Create a Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void CreateSpecialistSurvey( SpecialistSurvey specialistsurveyIn, SQLServer server )

        {
            // SpecialistCode is left out of the column list, so the database supplies it. The
            // caller's object is not given the new code; select it again by property, problem and
            // specialist to learn it. Updated is written through ConvertBooleanToBit and the
            // nullable SurveyDate through ConvertDateSqlString, so these helpers control how a
            // missing date is written.
            String sql = @"insert into [Surveys - Specialist Surveys] ([Description],[Problem],[PropertyCode],[Specialist], [Updated], [SurveyorName], [SurveyDate], [Cost] ) values ('" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Description) + @"' , '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Problem) + @"' , " + specialistsurveyIn.PropertyCode + @", '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Specialist) + @"', " + SqlHelpers.ConvertBooleanToBit(specialistsurveyIn.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.SurveyorName) + "', " + SqlHelpers.ConvertDateSqlString(specialistsurveyIn.SurveyDate) + ", " + specialistsurveyIn.Cost + @")";

            

            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
        /// <summary>
        /// Create a Specialist Surveys copy object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void CreateSpecialistSurveyCopy( SpecialistSurvey specialistsurveyIn, SQLServer server )

        {
            // Unlike CreateSpecialistSurvey, this includes SpecialistCode, so the new row keeps
            // the code carried by the source object instead of having one assigned. It has no
            // overload without a server; the caller always supplies the connection.
            String sql = @"insert into [Surveys - Specialist Surveys] ([Description],[Problem],[PropertyCode],[SpecialistCode],[Specialist], [Updated], [SurveyorName], [SurveyDate], [Cost] ) values ('" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Description) + @"' , '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Problem) + @"' , " + specialistsurveyIn.PropertyCode + @", " + specialistsurveyIn.SpecialistCode + @", '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Specialist) + @"', " + SqlHelpers.ConvertBooleanToBit(specialistsurveyIn.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.SurveyorName) + "', " + SqlHelpers.ConvertDateSqlString(specialistsurveyIn.SurveyDate) + ", " + specialistsurveyIn.Cost + @")";



            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Specialist Survey - Specialist Surveys - Create



		#region Specialist Survey - Specialist Surveys - Update
        /// <summary>
        /// Update a Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void UpdateSpecialistSurvey( SpecialistSurvey specialistsurveyIn )

        {
            UpdateSpecialistSurvey( specialistsurveyIn, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Update a Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void UpdateSpecialistSurvey( SpecialistSurvey specialistsurveyIn, SQLServer server )

        {
            // Rows are matched on SpecialistCode, and the same value is written back, so the key
            // never changes through this call. If no row has that code, nothing is changed and no
            // error is raised here.
            String sql = @"update [Surveys - Specialist Surveys] set [Description] = '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Description) + @"' , [Problem] = '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Problem) + @"' , [PropertyCode] = " + specialistsurveyIn.PropertyCode + @", [SpecialistCode] = " + specialistsurveyIn.SpecialistCode + @", [Specialist] = '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.Specialist) + @"', [Updated] = " + SqlHelpers.ConvertBooleanToBit(specialistsurveyIn.Updated) + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(specialistsurveyIn.SurveyorName) + "', [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(specialistsurveyIn.SurveyDate) + ", [Cost] = " + specialistsurveyIn.Cost + @"where [SpecialistCode] = " + specialistsurveyIn.SpecialistCode + @";";
            
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Specialist Survey - Specialist Surveys - Update



		#region Specialist Survey - Specialist Surveys - Delete
        /// <summary>
        /// Delete a Specialist Surveys object in the database on an InculdeChildren = false basis.
        /// </summary>
        public void DeleteSpecialistSurvey( Int32 SpecialistCode )

        {
            DeleteSpecialistSurvey( SpecialistCode, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Delete a Specialist Surveys object in the database on an InculdeChildren = true basis.
        /// </summary>
        public void DeleteSpecialistSurvey( Int32 SpecialistCode, SQLServer server )

        {
            // This removes only the one survey with this code. A code that does not exist is not
            // treated as an error.
            String sql = "delete from [Surveys - Specialist Surveys] "+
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

        /// <summary>
        /// Delete multipe Specialist Surveys objects in the database on an InculdeChildren = false basis.
        /// </summary>
        public void DeleteMultipleSpecialistSurvey( Int32 PropertyCode )

        {
            DeleteMultipleSpecialistSurvey( PropertyCode, Utilities.CreateSqlServer() );
        }
        /// <summary>
        /// Delete multipe Specialist Surveys objects in the database on an InculdeChildren = true basis.
        /// </summary>
        public void DeleteMultipleSpecialistSurvey( Int32 PropertyCode, SQLServer server )

        {
            // This removes every specialist survey for the property in a single statement. Run it
            // on the same server as related work if the calls need to share a connection.
            String sql = "delete from [Surveys - Specialist Surveys] "+
                         "where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute( sql );
            }
            catch ( Exception exceptionInfo )
            {
                throw new DataAccessException( sql, exceptionInfo );
            }
        }
		#endregion Specialist Survey - Specialist Surveys - Delete

        #region Private Methods
        /// <summary>
        /// The column names here must match the select lists above. SurveyDate is read as nullable,
        /// so a database null stays null instead of becoming a default date.
        /// </summary>
        public SpecialistSurvey DataRowToSpecialistSurvey( DataRow row )
        {
            return new SpecialistSurvey
            {
                Description = ConvertAdapter.ToString( row["Description"] ),
                Problem = ConvertAdapter.ToString( row["Problem"] ),
                PropertyCode = ConvertAdapter.ToInt32( row["PropertyCode"] ),
                Specialist = ConvertAdapter.ToString( row["Specialist"] ),
                SpecialistCode = ConvertAdapter.ToInt32( row["SpecialistCode"] ),
                Updated = ConvertAdapter.ToBoolean( row["Updated"] ),
                SurveyorName = ConvertAdapter.ToString( row["SurveyorName"] ),
                SurveyDate = ConvertAdapter.ToNullableDateTime( row["SurveyDate"] ),
                Cost = ConvertAdapter.ToDouble( row["Cost"] )
            };
        }
        #endregion
    
    }
}

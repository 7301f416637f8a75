/*
 * Reads and writes rows of the [Surveys - Photographs] table as Photograph objects, and keeps
 * photo files under SystemSettings.PhotoPath in step with those rows. Most operations come in two
 * forms: one creates a new SQLServer through Lifespan.Core.Utilities.CreateSqlServer and passes it
 * on, and the other takes a server from the caller. Queries are built as SQL text, with string
 * values passed through SqlHelpers.SafeSqlLiteral, and each full photograph row is mapped by
 * DataRowToPhotograph. Create and update put the text from DefualtPhotograph in front of their own
 * statement, so a photograph marked as main clears that flag on the property's other photographs
 * in the same batch. Most failures are rethrown as DataAccessException carrying the SQL that
 * failed.
 */
using System;
using System.Data;
using Lifespan.Common;
    using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using System.IO;

namespace Lifespan.Data_Access_Objects
{
	public class PhotographDao
	{
		public PhotographDao()
		{
		}
    /// <summary>
    /// Like each overload below that takes no server, this creates a fresh SQLServer on every call,
    /// so two calls made through these wrappers never share one server object.
    /// </summary>
    public bool PhotographDescriptionExists(Photograph photographIn)
    {
        return PhotographDescriptionExists(photographIn, Lifespan.Core.Utilities.CreateSqlServer());
    }
    public bool IsUniquePhotographFilename(string filenameIn)
    {
        return IsUniquePhotographFilename(filenameIn, Lifespan.Core.Utilities.CreateSqlServer());
    }
	public ArrayList SelectMultiplePhotograph(int PropertyCode)
	{
        return SelectMultiplePhotograph(PropertyCode, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public Lifespan.Transfer_Objects.Photograph SelectPhotograph(int PhotographCode)
	{
        return SelectPhotograph(PhotographCode, Lifespan.Core.Utilities.CreateSqlServer());
	}

    public Lifespan.Transfer_Objects.Photograph SelectPhotograph(int PropertyCode, String Description)
	{
        return SelectPhotograph(PropertyCode, Description, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public Lifespan.Transfer_Objects.Photograph SelectMainPhotograph(int PropertyCode)
	{
        return SelectMainPhotograph(PropertyCode, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public void CreatePhotograph(Lifespan.Transfer_Objects.Photograph photographIn)
	{
        CreatePhotograph(photographIn, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public void UpdatePhotograph(Lifespan.Transfer_Objects.Photograph photographIn)
	{
        UpdatePhotograph(photographIn, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public void DeletePhotograph(int PhotographCode)
	{
		DeletePhotograph(PhotographCode, Lifespan.Core.Utilities.CreateSqlServer());
	}

	public void DeleteMultiplePhotograph(int PropertyCode)
	{
        DeleteMultiplePhotograph(PropertyCode, Lifespan.Core.Utilities.CreateSqlServer());
	}

		/// <summary>
		/// Maps one result row to a Photograph by column name. The row must carry all ten columns
		/// that the select queries in this class list, or the DataRow indexer throws. SurveyDate is
		/// the only field read through a nullable conversion.
		/// </summary>
		public Photograph DataRowToPhotograph(DataRow myRow)
		{
			Photograph photographReturn = new Photograph();

										photographReturn.Description = ConvertAdapter.ToString(myRow["Description"]);
										photographReturn.Filename = ConvertAdapter.ToString(myRow["Filename"]);
										photographReturn.MainPhotograph = ConvertAdapter.ToBoolean(myRow["MainPhotograph"]);
										photographReturn.PhotographCode = ConvertAdapter.ToInt32(myRow["PhotographCode"]);
										photographReturn.Portrait = ConvertAdapter.ToBoolean(myRow["Portrait"]);
										photographReturn.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
										photographReturn.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);
                                        photographReturn.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
		                                photographReturn.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
		                                photographReturn.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
			return photographReturn;
		}

		/// <summary>
		/// Returns photographs for several properties at once. PropertyCodes is a comma-separated
		/// string such as "12, 7", which ToPropertyCodeList turns into the IN list "12,7". Unlike
		/// the single-row reads, errors from GetDataTable are not wrapped in DataAccessException,
		/// and no match gives an empty list.
		/// </summary>
		public ArrayList SelectPhotographsIn(string PropertyCodes, SQLServer server)
		{
			ArrayList photographList = new ArrayList();

            String sql = "select [Description],[Filename],[MainPhotograph],[PhotographCode],[Portrait],[PropertyCode],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate] " +
				"from [Surveys - Photographs]" +
				" where [PropertyCode] in (" + ToPropertyCodeList(PropertyCodes) + ");" ;

			DataTable myTable = server.GetDataTable(sql);

			for(int i = 0; i < myTable.Rows.Count; i ++)
			{			
				photographList.Add(DataRowToPhotograph(myTable.Rows[i]));
			}

			return photographList;
		}

		/// <summary>
		/// Rebuilds the list by parsing each comma-separated piece as an int and writing it back in
		/// invariant form, so only integers reach the SQL. Whitespace around pieces is dropped. An
		/// empty string, a blank piece as in "1,,2", or a non-number throws FormatException, and a
		/// value beyond Int32 throws OverflowException, all before any query runs.
		/// </summary>
		private static string ToPropertyCodeList(string propertyCodes)
		{
			string[] parts = propertyCodes.Split(',');
			for (int i = 0; i < parts.Length; i++)
			{
				parts[i] = int.Parse(parts[i].Trim(), System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture);
			}
			return string.Join(",", parts);
		}

    /// <summary>
    /// True when the property already has a photograph with exactly this description; only the row
    /// count matters, not the returned values.
    /// </summary>
    public bool PhotographDescriptionExists(Photograph photographIn, SQLServer server)
    {
		String sql = "select [Description]" + 
			"from [Surveys - Photographs] " +
			"where [PropertyCode] = " + photographIn.PropertyCode + " and Description = '" + SqlHelpers.SafeSqlLiteral(photographIn.Description) +"';" ;

		try
		{
			if(server.GetDataTable(sql).Rows.Count == 0)
			{
				return false;
			}
			return true;
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
    }


    public bool IsUniquePhotographFilename(string filenameIn, SQLServer server)
    {
        //return false if there is a row in either Surveys - Photographs or Surveys - Asbestos - Header 
        //that has a Filename or PhotographFilename field matching the supplied value, respectively
        String sql =
            "select [Filename] " +
            "from [Surveys - Photographs] " +
            "where [Filename] = '" + SqlHelpers.SafeSqlLiteral(filenameIn) + "' " +
            "union " +
            "select [PhotographFilename] " +
            "from [Surveys - Asbestos - Header] " +
            "where [PhotographFilename] = '" + SqlHelpers.SafeSqlLiteral(filenameIn) + "'";

        // A filename counts as taken if it appears in either table: the union merges the two
        // single-column results, so one matching row from either side makes the result false.
        try
        {
            server.GetDataRow(sql);
            if (server.GetDataRow(sql) == null)
            {
                return true;
            }
            return false;
        }
        catch (Exception ex)
        {
            throw new DataAccessException(sql, ex);
        }
    }

	/// <summary>
	/// Lists every photograph of one property; with no rows the list is empty rather than null.
	/// Exceptions from GetDataTable propagate unwrapped, because there is no try block here.
	/// </summary>
	public ArrayList SelectMultiplePhotograph(int PropertyCode, SQLServer server)
	{
		ArrayList photographList = new ArrayList();

		String sql = "select [Description],[Filename],[MainPhotograph],[PhotographCode],[Portrait],[PropertyCode],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate] " +
			"from [Surveys - Photographs]" +
			" where [PropertyCode] = " + PropertyCode + ";" ;

		DataTable myTable = server.GetDataTable(sql);

		for(int i = 0; i < myTable.Rows.Count; i ++)
		{			
			photographList.Add(DataRowToPhotograph(myTable.Rows[i]));
		}

		return photographList;
	}

	public Photograph SelectPhotograph(int PhotographCode, SQLServer server)
	{
		String sql = "select [Description],[Filename],[MainPhotograph],[PhotographCode],[Portrait],[PropertyCode],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate] " +
			"from [Surveys - Photographs]" +
			" where [PhotographCode] = " + PhotographCode + ";" ;

		try
		{
			DataRow row = server.GetDataRow(sql);
			// A missing code yields null instead of an exception, so callers must check the
			// result.
			if(row == null)
			{
				return null;
			}
			return DataRowToPhotograph(row);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}
    /// <summary>
    /// Finds a photograph by property and exact description, the same pair that
    /// PhotographDescriptionExists tests, and returns null when none matches.
    /// </summary>
    public Photograph SelectPhotograph(int PropertyCode, String Description, SQLServer server)
	{
		String sql = "select [Description],[Filename],[MainPhotograph],[PhotographCode],[Portrait],[PropertyCode],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate] " +
			"from [Surveys - Photographs]" +
            " where [PropertyCode] = " + PropertyCode + " and [Description] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Description) + "';";

		try
		{
			DataRow row = server.GetDataRow(sql);
			if(row == null)
			{
				return null;
			}
			return DataRowToPhotograph(row);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}

	public Photograph SelectMainPhotograph(int PropertyCode, SQLServer server)
	{
		String sql = "select [Description],[Filename],[MainPhotograph],[PhotographCode],[Portrait],[PropertyCode],[SpecialistCode], [Updated], [SurveyorName], [SurveyDate] " +
			"from [Surveys - Photographs]" +
			" where [PropertyCode] = " + PropertyCode + " and [MainPhotograph] = 1" ;
		
		try
		{
			DataRow row = server.GetDataRow(sql);
			if(row == null)
			{
				return null;
			}
			return DataRowToPhotograph(row);
		}
        catch (System.Threading.ThreadAbortException)
		{
			throw;
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}

	/// <summary>
	/// Inserts without PhotographCode, so the code carried by photographIn is not written. When
	/// photographIn is main, the batch first clears MainPhotograph on all of the property's rows
	/// and then inserts this one as main. For property 5, the text is the reset update for property
	/// 5 followed by the insert.
	/// </summary>
	public void CreatePhotograph(Lifespan.Transfer_Objects.Photograph photographIn, SQLServer server)
	{
		String sql = DefualtPhotograph(photographIn, server);
		sql += "insert into [Surveys - Photographs] (" +
			"[Description]," +
			"[Filename]," +
			"[MainPhotograph]," +
			"[Portrait]," +
			"[PropertyCode]," +
			"[SpecialistCode], " +
            "[Updated], " +
		    "[SurveyorName], " +
			"[SurveyDate]" +
			" ) values ('" +
			SqlHelpers.SafeSqlLiteral(photographIn.Description) + 	
			"' , '" +
			SqlHelpers.SafeSqlLiteral(photographIn.Filename) + 	
			"' , " +
			SqlHelpers.ConvertBooleanToBit(photographIn.MainPhotograph) + 	
			", " +
			SqlHelpers.ConvertBooleanToBit(photographIn.Portrait) + 	
			", " +
			photographIn.PropertyCode + 	
			", " +
			photographIn.SpecialistCode +
            ", " +
            SqlHelpers.ConvertBooleanToBit(photographIn.Updated) +
		    ", '" +
            SqlHelpers.SafeSqlLiteral(photographIn.SurveyorName) +
			"', " +
    		SqlHelpers.ConvertDateSqlString(photographIn.SurveyDate) +
			")";

		try
		{
			server.Execute(sql);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
		
	}

    /// <summary>
    /// Same insert as CreatePhotograph, but it also writes PhotographCode, so the copy keeps the
    /// code from photographIn. There is no overload that creates its own server.
    /// </summary>
    public void CreatePhotographCopy(Lifespan.Transfer_Objects.Photograph photographIn, SQLServer server)
    {
        String sql = DefualtPhotograph(photographIn, server);
        sql += "insert into [Surveys - Photographs] (" +
            "[Description]," +
            "[Filename]," +
            "[MainPhotograph]," +
            "[Portrait]," +
            "[PropertyCode]," +
            "[PhotographCode]," +
            "[SpecialistCode], " +
            "[Updated], " +
            "[SurveyorName], " +
            "[SurveyDate]" +
            " ) values ('" +
            SqlHelpers.SafeSqlLiteral(photographIn.Description) +
            "' , '" +
            SqlHelpers.SafeSqlLiteral(photographIn.Filename) +
            "' , " +
            SqlHelpers.ConvertBooleanToBit(photographIn.MainPhotograph) +
            ", " +
            SqlHelpers.ConvertBooleanToBit(photographIn.Portrait) +
            ", " +
            photographIn.PropertyCode +
            ", " +
            photographIn.PhotographCode +
            ", " +
            photographIn.SpecialistCode +
            ", " +
            SqlHelpers.ConvertBooleanToBit(photographIn.Updated) +
            ", '" +
            SqlHelpers.SafeSqlLiteral(photographIn.SurveyorName) +
            "', " +
            SqlHelpers.ConvertDateSqlString(photographIn.SurveyDate) +
            ")";

        try
        {
            server.Execute(sql);
        }
        catch (Exception ex)
        {
            throw new DataAccessException(sql, ex);
        }

    }

	/// <summary>
	/// Overwrites every column of the row matched by PhotographCode. Because the DefualtPhotograph
	/// reset runs first and covers the whole property, saving a main photograph clears the flag on
	/// its siblings and then sets it back on this row, all in one batch.
	/// </summary>
	public void UpdatePhotograph(Lifespan.Transfer_Objects.Photograph photographIn, SQLServer server)
	{
		String sql = DefualtPhotograph(photographIn, server);
		sql += "update [Surveys - Photographs] set "+
			"[Description] = '" +
			SqlHelpers.SafeSqlLiteral(photographIn.Description) +
			"' , " +
			"[Filename] = '" +
			SqlHelpers.SafeSqlLiteral(photographIn.Filename) +
			"' , " +
			"[MainPhotograph] = " +
			SqlHelpers.ConvertBooleanToBit(photographIn.MainPhotograph) +
			", " +
			"[Portrait] = " +
			SqlHelpers.ConvertBooleanToBit(photographIn.Portrait) +
			", " +
			"[PropertyCode] = " +
			photographIn.PropertyCode +
			", " +
			"[PhotographCode] = " +
			photographIn.PhotographCode +
			", " +
			"[SpecialistCode] = " +
			photographIn.SpecialistCode +
            ", " +
            "[Updated] = " +
            SqlHelpers.ConvertBooleanToBit(photographIn.Updated) +
		    ", " +
            "[SurveyorName] = '" +
            SqlHelpers.SafeSqlLiteral(photographIn.SurveyorName) +
			"', " +
			"[SurveyDate] = " +
    		SqlHelpers.ConvertDateSqlString(photographIn.SurveyDate) +
			" where [PhotographCode] = " + photographIn.PhotographCode + 
			";";

		try
		{
			server.Execute(sql);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}

	/// <summary>
	/// Returns SQL to put in front of an insert or update. For a main photograph, this is an update
	/// that sets MainPhotograph to the bit for false on every row of its property, ending in "; "
	/// so the next statement can follow. For a photograph that is not main, it is an empty string,
	/// which leaves the other rows as they are.
	/// </summary>
	public string DefualtPhotograph(Photograph photographIn, SQLServer server)
	{
		if(photographIn.MainPhotograph == true)
		{
			return "update [Surveys - Photographs] set [MainPhotograph] =" + 
				SqlHelpers.ConvertBooleanToBit(!photographIn.MainPhotograph) + " where [PropertyCode] = " +
				photographIn.PropertyCode + "; ";
		}
		return "";
	}
	
	/// <summary>
	/// Removes only the table row; unlike DeleteMultiplePhotograph, it leaves any file on disk in
	/// place.
	/// </summary>
	public void DeletePhotograph(int PhotographCode, SQLServer server)
	{
		String sql = "delete from [Surveys - Photographs] where [PhotographCode] = " + PhotographCode + 
			";";

		try
		{
			server.Execute(sql);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}

	public void DeleteMultiplePhotograph(int PropertyCode, SQLServer server)
	{
        string sql = "delete from [Surveys - Photographs] where [PropertyCode] = " + PropertyCode +
			";";

		try
		{
            // Files are deleted before the rows. Each is looked up by its stored Filename under
            // SystemSettings.PhotoPath and skipped when absent. If a file deletion fails, the
            // exception is wrapped with the delete SQL and the rows stay, while files removed
            // earlier in the loop are already gone.
            ArrayList photographArrayList = SelectMultiplePhotograph(PropertyCode, server);
            
            foreach (Photograph photograph in photographArrayList)
            {
                if (File.Exists(Path.Combine(SystemSettings.PhotoPath, photograph.Filename)))
                {
                    File.Delete(Path.Combine(SystemSettings.PhotoPath, photograph.Filename));
                }
            }

            server.Execute(sql);
		}
		catch(Exception ex)
		{
			throw new DataAccessException(sql, ex);
		}
	}

    public string GetUniquePhotographFilename(string filenameIn)
    {
        return GetUniquePhotographFilename(filenameIn, Core.Utilities.CreateSqlServer());
    }
    public string GetUniquePhotographFilename(string filenameIn, SQLServer server)
    {
        try
        {
            // The seed is the current millisecond, 0 to 999, so calls that start in the same
            // millisecond value draw the same sequence of suffixes.
            Random rand = new Random(DateTime.Now.Millisecond);
            string filenameCandidate = filenameIn;
            
            // Loops until the candidate is free both in the database tables and on disk; a name
            // that is free on the first check is returned unchanged. Each retry builds from the
            // original name, not the previous candidate, so "roof.jpg" may become "roof123456.jpg"
            // but never gains two suffixes.
            while (!this.IsUniquePhotographFilename(filenameCandidate, server) || File.Exists(Path.Combine(SystemSettings.PhotoPath, filenameCandidate)))
            {
                filenameCandidate = Path.GetFileNameWithoutExtension(filenameIn) + rand.Next() + Path.GetExtension(filenameIn);
            }

            return filenameCandidate;
        }
        catch (Exception ex)
        {
            throw ex;
        }
    }
	}
}

using System;
using System.Collections;
using System.Data;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Core;
using System.Linq;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Description                : Database Access interface for handling Drawings.
	/// </summary>
	public class DrawingDao
	{
		/// <summary>
		/// Constructor.
		/// </summary>
		public DrawingDao() {}


		/// <summary>
		/// Returns the drawings for the specified property as an arraylist.
		/// </summary>
		/// <returns>an arraylist of Drawing Objects</returns> 
		public ArrayList SelectMultipleDrawing(int PropertyCode){
			// Each convenience overload opens its own server from Utilities.CreateSqlServer. Use
			// the server overloads to share one server across several calls.
			return SelectMultipleDrawing(PropertyCode, Utilities.CreateSqlServer());
		}



		/// <summary>
		/// Return a single record from the drawing table according to the drawing code
		/// </summary>
		/// <param name="DrawingCode">Drawing code to select all the columns by</param>
		///<returns>One single drawing object</returns>
		public Drawing SelectDrawing(int DrawingCode){
			return SelectDrawing(DrawingCode,Utilities.CreateSqlServer());
		}

		
		/// <summary>
		/// Create a record in the drawing table according to the given drawing object
		/// </summary>
		/// <param name="drawingIn">All the details to be inserted into the table</param>
		public void CreateDrawing(Drawing drawingIn){
			CreateDrawing(drawingIn,Utilities.CreateSqlServer());
		}



		/// <summary>
		/// Update the drawing record in the drawing table according to the given drawing object
		/// </summary>
		/// <param name="drawingIn">the object to be updated in the table</param>
		public void UpdateDrawing(Drawing drawingIn){
			UpdateDrawing(drawingIn,Utilities.CreateSqlServer());		
		}



		/// <summary>
		/// Delete a specified record from the drawing table according to the drawing code
		/// </summary>
		/// <param name="DrawingCode">the code of the drawing to be deleted from the table</param>
		public void DeleteDrawing(int DrawingCode){
			DeleteDrawing(DrawingCode, Utilities.CreateSqlServer());
		}



		/// <summary>
		/// Returns drawings in the specified properties as an ArrayList.
		/// </summary>
		/// <param name="PropertyCodes">Comma separated string of Property Codes</param>
		/// <returns>An ArrayList of Drawing Objects.</returns>
		public ArrayList SelectDrawingsIn(string PropertyCodes, SQLServer server)
		{
			ArrayList drawings = new ArrayList ();
			// Every comma-separated piece is trimmed and kept only if it parses as an int, so the
			// list spliced into the IN clause holds nothing but numbers. For example " 12, abc ,7"
			// becomes "12,7".
			string safeCodes = string.Join(",", (PropertyCodes ?? string.Empty).Split(',')
				.Select(code => code.Trim())
				.Where(code => { int value; return int.TryParse(code, out value); }));
			// If no piece survives the filter, there is nothing to match, so an empty list is
			// returned without querying.
			if (safeCodes.Length == 0)
				return drawings;
			string query = "select " +
			               "[Description]," +
			               "[DrawingCode]," +
			               "[Filename]," +
			               "[PropertyCode]," +
			               "[SpecialistCode] " +
			               "from [Surveys - Drawings] where [PropertyCode] " +
			               "in (" + safeCodes + ");";
            
			// Any failure in the query or the row mapping is rethrown as a DataAccessException
			// carrying the SQL text.
			try
			{
				DataTable result = server.GetDataTable(query);
				
				// Rows are mapped in the order the server returns them. No ordering is requested.
				for (int i = 0; i < result.Rows.Count; i++)
				{
					DataRow myRow = result.Rows[i];

					Drawing drawing;
					drawing = new Drawing();

					drawing.Description = ConvertAdapter.ToString(myRow["Description"]);
					drawing.DrawingCode = ConvertAdapter.ToInt32(myRow["DrawingCode"]);
					drawing.Filename = ConvertAdapter.ToString(myRow["Filename"]);
					drawing.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
					drawing.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);

					drawings.Add(drawing);
				}

				return drawings;
			}
			catch (Exception ex){throw new DataAccessException(query, ex);}
		}


		/// <summary>
		/// Returns the drawings for the specified property as an arraylist.
		/// </summary>
		/// <param name="PropertyCode">The property that we're selecting drawings for.</param>
		/// <param name="server">The database server</param>
		/// <returns>an arraylist of Drawing Objects</returns>
		public ArrayList SelectMultipleDrawing(int PropertyCode, SQLServer server){
			ArrayList drawings = new ArrayList ();
			// The inner join drops drawings whose SpecialistCode has no match in the lookup table,
			// so this can return fewer rows than SelectDrawingsIn for the same property.
			string query = "select " +
			               "[Surveys - Drawings].[Description]," +
			               "[Surveys - Drawings].[DrawingCode]," +
			               "[Surveys - Drawings].[Filename]," +
			               "[Surveys - Drawings].[PropertyCode]," +
			               "[Surveys - Drawings].[SpecialistCode], " +
			               "[Lookup - Specialist Surveys - 2].[Specialist] " +
			               "from [Surveys - Drawings] " +
			               "inner join [Lookup - Specialist Surveys - 2] ON " +
			               "[Lookup - Specialist Surveys - 2].[SpecialistCode] = [Surveys - Drawings].[SpecialistCode] " +
			               "where [PropertyCode] = " + PropertyCode + ";";
			
			try {
				DataTable result = server.GetDataTable(query);
				
				for (int i = 0; i < result.Rows.Count; i++) {
					DataRow myRow = result.Rows[i];
					
					Drawing drawing;
					drawing = new Drawing ();

					drawing.Description = ConvertAdapter.ToString(myRow["Description"]);
					drawing.DrawingCode = ConvertAdapter.ToInt32(myRow["DrawingCode"]);
					drawing.Filename = ConvertAdapter.ToString(myRow["Filename"]);
					drawing.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
					drawing.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);
					// Only this query fills SpecialistDescription. Drawings loaded by the other
					// select methods leave it unset.
					drawing.SpecialistDescription = ConvertAdapter.ToString(myRow["Specialist"]);
					
					drawings.Add(drawing);
				}
				
				return drawings;
			} 
			catch( Exception ex ){throw new DataAccessException (query, ex);}
		}



		/// <summary>
		/// Return a single record from the drawing table according to the drawing code
		/// </summary>
		/// <param name="DrawingCode">Drawing code to select all the columns by</param>
		/// <param name="server">The Database server</param>
		/// <returns>One single drawing object</returns>
		public Drawing SelectDrawing(int DrawingCode, SQLServer server){
			string query = "select [Description]," +
			               "[DrawingCode]," +
			               "[Filename]," +
			               "[PropertyCode]," +
			               "[SpecialistCode] " +
			               "from [Surveys - Drawings] where [DrawingCode] = " + DrawingCode + ";";
			
			try{
				// Only one row is read. DrawingCode is expected to pick out at most one record.
				DataRow result = server.GetDataRow(query);

				//Check there are some results to process
				if (result == null)
					return null;

				// Mapping repeats DataRowToDrawing field for field, so a new column must be added
				// in every copy.
				Drawing myDrawing = new Drawing();

				myDrawing.Description = ConvertAdapter.ToString(result["Description"]);
				myDrawing.DrawingCode = ConvertAdapter.ToInt32(result["DrawingCode"]);
				myDrawing.Filename = ConvertAdapter.ToString(result["Filename"]);
				myDrawing.PropertyCode = ConvertAdapter.ToInt32(result["PropertyCode"]);
				myDrawing.SpecialistCode = ConvertAdapter.ToInt32(result["SpecialistCode"]);

				return myDrawing;

			} catch (Exception ex){throw new DataAccessException(query, ex);}
		}



		/// <summary>
		/// Create a record in the drawing table according to the given drawing object
		/// </summary>
		/// <param name="drawingIn">All the details to be inserted into the table</param>
		/// <param name="server">The Database server</param>
		public void CreateDrawing(Drawing drawingIn, SQLServer server){
			// DrawingCode is left out, so the database assigns it. The passed object's DrawingCode
			// is not updated here.
			string query = "insert into [Surveys - Drawings] ([Description],[Filename],[PropertyCode],[SpecialistCode]) " +
				"values ('" + SqlHelpers.SafeSqlLiteral(drawingIn.Description) +
				"' , '" + SqlHelpers.SafeSqlLiteral(drawingIn.Filename) +
				"' , " + drawingIn.PropertyCode +
				", " + drawingIn.SpecialistCode + 
				")";
			try {
				server.Execute(query);
			} catch (Exception ex){throw new DataAccessException (query, ex);}
		}


		/// <summary>
		/// Create a record in the drawing table according to the given drawing object,
		/// keeping its drawing code.
		/// </summary>
		/// <param name="drawingIn">All the details to be inserted into the table</param>
		/// <param name="server">The Database server</param>
		public void CreateDrawingCopy(Drawing drawingIn, SQLServer server){
			// DrawingCode is written explicitly here, so the insert fails if that code already
			// exists or if the table does not accept explicit values for that column.
			string query = "insert into [Surveys - Drawings] ([DrawingCode],[Description],[Filename],[PropertyCode],[SpecialistCode]) " +
				"values (" + drawingIn.DrawingCode +
				", '" + SqlHelpers.SafeSqlLiteral(drawingIn.Description) +
				"' , '" + SqlHelpers.SafeSqlLiteral(drawingIn.Filename) +
				"' , " + drawingIn.PropertyCode +
				", " + drawingIn.SpecialistCode + 
				")";

			try {
				server.Execute(query);
			} catch (Exception ex){throw new DataAccessException (query, ex);}
		}



		/// <summary>
		/// Update a record in the drawing table according to the given drawing object
		/// </summary>
		/// <param name="drawingIn">the object to be updated in the table</param>
		/// <param name="server">The Database server</param>
		public void UpdateDrawing(Drawing drawingIn, SQLServer server){
			// Every column except DrawingCode is overwritten from the object, so fields left unset
			// on it replace the stored values.
			string query = "update [Surveys - Drawings]" + 
				" set [Description] = '" + SqlHelpers.SafeSqlLiteral(drawingIn.Description) +
				"' , [Filename] = '" + SqlHelpers.SafeSqlLiteral(drawingIn.Filename) +
				"' , [PropertyCode] = " + drawingIn.PropertyCode +
				", [SpecialistCode] = " + drawingIn.SpecialistCode +
				" where [DrawingCode] = " + drawingIn.DrawingCode + ";";
			
			try {
				server.Execute(query);
			} catch (Exception ex){throw new DataAccessException (query, ex);}
		}



		/// <summary>
		/// Delete a specified record from the drawing table according to the drawing code
		/// </summary>
		/// <param name="DrawingCode">the code of the drawing to be deleted from the table</param>
		/// <param name="server">The Database server</param>
		public void DeleteDrawing(int DrawingCode, SQLServer server){
			// A code that matches nothing deletes no rows and raises no error here.
			string query = "delete from [Surveys - Drawings] where [DrawingCode] = " + DrawingCode + ";";
			
			try{
				server.Execute(query);
			} catch (Exception ex){throw new DataAccessException (query, ex);}
		}



		/// <summary>
		/// Build a drawing object from a datarow.
		/// </summary>
		/// <param name="myRow">The row to build the drawing object from.</param>
		/// <returns>Drawing</returns>
		public Drawing DataRowToDrawing(DataRow myRow){
			// The row must contain all five columns, and the Specialist column is not read.
			Drawing drawing = new Drawing();

			drawing.Description = ConvertAdapter.ToString(myRow["Description"]);
			drawing.DrawingCode = ConvertAdapter.ToInt32(myRow["DrawingCode"]);
			drawing.Filename = ConvertAdapter.ToString(myRow["Filename"]);
			drawing.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			drawing.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);

			return drawing;
		}


		/// <summary>
		/// Determines if the specified filename is unique in the system.
		/// </summary>
		/// <returns>True if the filename is unique</returns>
		public bool IsUniqueDrawingFilename(string filenameIn)
		{
			return IsUniqueDrawingFilename(filenameIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Determines if the specified filename is unique in the system.
		/// </summary>
		/// <returns>True if the filename is unique</returns>
		public bool IsUniqueDrawingFilename(string filenameIn, SQLServer server)
		{
			// The union checks drawing records and asbestos header drawing names together, so a
			// name used by either table counts as taken.
			string query = "select [Filename] from [Surveys - Drawings] where [Filename] = '" 
				+ SqlHelpers.SafeSqlLiteral(filenameIn) 
				+ "' union select [DrawingFilename] from [Surveys - Asbestos - Header] where [DrawingFilename] = '" 
				+ SqlHelpers.SafeSqlLiteral(filenameIn) 
				+ "'";
			try {
				server.GetDataRow(query);
				// Any returned row means the name is already in use. Only an empty result counts
				// as unique.
				return (server.GetDataRow(query) == null);
			}
			catch (Exception ex) { throw new DataAccessException (query, ex); }
		}

		/// <summary>
		/// Determines if the specified filename is unique in the system and does not exist in the filesystem.
		/// Returns a new filename which is guaranteed to be unique.
		/// </summary>
		/// <returns>A unique, non-existant filename</returns>
		public string GetUniqueDrawingFilename(string filenameIn)
		{
			return GetUniqueDrawingFilename(filenameIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Determines if the specified filename is unique in the system and does not exist in the filesystem.
		/// Returns a new filename which is guaranteed to be unique.
		/// </summary>
		/// <returns>A unique, non-existant filename</returns>
		public string GetUniqueDrawingFilename(string filenameIn, SQLServer server)
		{
			try {
				// The seed is only the current millisecond, 0 to 999, so two calls in the same
				// millisecond produce the same run of suffixes.
				Random rnd = new Random(DateTime.Now.Millisecond);

				string output = filenameIn;

				// Loops until the name is absent from both drawing tables and from the drawings
				// folder. Each retry starts from the original name, not the last attempt, so
				// suffixes never pile up.
				while (!IsUniqueDrawingFilename(output, server) 
					|| System.IO.File.Exists(System.IO.Path.Combine(SystemSettings.DrawingPath, output)))
				{
                    // A random non-negative int goes between the stem and the extension. For
                    // example "plan.dwg" may become "plan1804289383.dwg", and the extension stays
                    // the same.
                    output = System.IO.Path.GetFileNameWithoutExtension(filenameIn)
                             + rnd.Next()
                             + System.IO.Path.GetExtension(filenameIn);
				}

				return output;
			}
			catch (Exception ex) { throw (ex); }
		}
	}
}

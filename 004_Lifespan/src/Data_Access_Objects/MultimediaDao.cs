/*
 * Reads and writes [Surveys - Multimedia] rows, mapping their seven columns to Multimedia objects
 * that are returned singly or in an untyped ArrayList. The overloads at the top that take no
 * server get one from Utilities.CreateSqlServer on each call and forward to the matching overload
 * that takes a SQLServer. Code that already holds a server can call those overloads directly. SQL
 * is assembled by concatenation: text fields go through SqlHelpers.SafeSqlLiteral, numbers are
 * appended as they are, and a comma-separated list of codes is rebuilt by SafePropertyCodeList
 * first. Each method that takes a server rethrows any failure as DataAccessException carrying the
 * SQL text.
 */
using Lifespan.Common;
using Lifespan.Core;
using System;
using System.Collections;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using System.Data;

namespace Lifespan.Data_Access_Objects
{
	public class MultimediaDao
	{
		public MultimediaDao()
		{
		}
		
		/// <summary>
		/// This overload and the four below it take no server; each one calls
		/// Utilities.CreateSqlServer and passes the result to the overload with the same name.
		/// </summary>
		public ArrayList SelectMultipleMultimedia(int PropertyCode) 
		{
			return SelectMultipleMultimedia(PropertyCode, Utilities.CreateSqlServer());
		}

		public Multimedia SelectMultimedia(int MultimediaCode) 
		{
			return SelectMultimedia(MultimediaCode, Utilities.CreateSqlServer());
		}

		public void CreateMultimedia(Multimedia multimediaIn) 
		{
			CreateMultimedia(multimediaIn, Utilities.CreateSqlServer());
		}

		public void UpdateMultimedia(Multimedia multimediaIn) 
		{
			UpdateMultimedia(multimediaIn, Utilities.CreateSqlServer());
		}

		public void DeleteMultimedia(int MultimediaCode) 
		{
			DeleteMultimedia(MultimediaCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Splits on commas, trims each part and keeps only the parts that parse as int, rewriting
		/// each with invariant culture. For example, " 3, x,12" becomes "3,12" because "x" is
		/// dropped. A null input is returned unchanged.
		/// </summary>
		private static string SafePropertyCodeList(string propertyCodes)
		{
			if (propertyCodes == null)
			{
				return propertyCodes;
			}
			List<string> codes = new List<string>();
			foreach (string part in propertyCodes.Split(','))
			{
				int code;
				if (int.TryParse(part.Trim(), out code))
				{
					codes.Add(code.ToString(System.Globalization.CultureInfo.InvariantCulture));
				}
			}
			return string.Join(",", codes);
		}

		/// <summary>
		/// Fetches the media of every listed property in one query. The results are not ordered, so
		/// media from different properties may be interleaved.
		/// </summary>
		public ArrayList SelectMultimediaIn(string PropertyCodes, SQLServer server) 
		{
			ArrayList myObjects = new ArrayList();
			// The list is inserted into the in (...) clause without quotes, which is why
			// SafePropertyCodeList keeps only integer parts.
			string sql = "select [Description],[Filename],[MediaCode],[MediaType],[PropertyCode],[SpecialistCode],[TrackNumber] from [Surveys - Multimedia] where [PropertyCode] in (" + SafePropertyCodeList(PropertyCodes) + ");";

			try
			{
				DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
					DataRow row = data.Rows[i];
					Multimedia myObject = new Multimedia();
					myObject.Description = ConvertAdapter.ToString(row["Description"]);
					myObject.Filename = ConvertAdapter.ToString(row["Filename"]);
					myObject.MediaCode = ConvertAdapter.ToInt32(row["MediaCode"]);
					myObject.MediaType = ConvertAdapter.ToString(row["MediaType"]);
					myObject.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
					myObject.SpecialistCode = ConvertAdapter.ToInt32(row["SpecialistCode"]);
					myObject.TrackNumber = ConvertAdapter.ToInt16(row["TrackNumber"]);
					myObjects.Add(myObject);
				}
				return myObjects;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		/// <summary>
		/// The same seven-column mapping is also written out inline in SelectMultimediaIn,
		/// SelectMultipleMultimedia and SelectMultimedia. A column change therefore has to be made
		/// in all four places. TrackNumber is read as a 16-bit value.
		/// </summary>
		public Multimedia DataRowToMultimedia(DataRow myRow)
		{
			Multimedia myObject = new Multimedia();
			myObject.Description = ConvertAdapter.ToString(myRow["Description"]);
			myObject.Filename = ConvertAdapter.ToString(myRow["Filename"]);
			myObject.MediaCode = ConvertAdapter.ToInt32(myRow["MediaCode"]);
			myObject.MediaType = ConvertAdapter.ToString(myRow["MediaType"]);
			myObject.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			myObject.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);
			myObject.TrackNumber = ConvertAdapter.ToInt16(myRow["TrackNumber"]);
			return myObject;
		}

		public ArrayList SelectMultipleMultimedia(int PropertyCode, SQLServer server) 
		{
			ArrayList myObjects = new ArrayList();
			// PropertyCode is an int, so it is appended without quoting; a property with no media
			// gives an empty ArrayList.
			string sql = "select [Description],[Filename],[MediaCode],[MediaType],[PropertyCode],[SpecialistCode],[TrackNumber] from [Surveys - Multimedia] where [PropertyCode] = " + PropertyCode + ";";

			try
			{
				DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
					DataRow row = data.Rows[i];
					Multimedia myObject = new Multimedia();
					myObject.Description = ConvertAdapter.ToString(row["Description"]);
					myObject.Filename = ConvertAdapter.ToString(row["Filename"]);
					myObject.MediaCode = ConvertAdapter.ToInt32(row["MediaCode"]);
					myObject.MediaType = ConvertAdapter.ToString(row["MediaType"]);
					myObject.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
					myObject.SpecialistCode = ConvertAdapter.ToInt32(row["SpecialistCode"]);
					myObject.TrackNumber = ConvertAdapter.ToInt16(row["TrackNumber"]);
					myObjects.Add(myObject);

				}
				return myObjects;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public Multimedia SelectMultimedia(int MultimediaCode, SQLServer server) 
		{
			string sql = "select [Description],[Filename],[MediaCode],[MediaType],[PropertyCode],[SpecialistCode],[TrackNumber] from [Surveys - Multimedia] where [MediaCode] = " + MultimediaCode + ";";

			try
			{
				DataRow row = server.GetDataRow(sql);
				// When no row matches, GetDataRow's null result gives a null Multimedia rather
				// than an exception.
				if (row == null)
				{
					return null;
				}
				Multimedia myObject = new Multimedia();
				myObject.Description = ConvertAdapter.ToString(row["Description"]);
				myObject.Filename = ConvertAdapter.ToString(row["Filename"]);
				myObject.MediaCode = ConvertAdapter.ToInt32(row["MediaCode"]);
				myObject.MediaType = ConvertAdapter.ToString(row["MediaType"]);
				myObject.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
				myObject.SpecialistCode = ConvertAdapter.ToInt32(row["SpecialistCode"]);
				myObject.TrackNumber = ConvertAdapter.ToInt16(row["TrackNumber"]);
				return myObject;

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void CreateMultimedia(Multimedia multimediaIn, SQLServer server) 
		{
			// MediaCode is not in the column list, so multimediaIn.MediaCode is ignored, and
			// nothing is read back or returned. CreateMultimediaCopy is the variant that writes
			// the code it is given.
			string sql = "insert into [Surveys - Multimedia] ([Description],[Filename],[MediaType],[PropertyCode],[SpecialistCode],[TrackNumber]) values ('" + SqlHelpers.SafeSqlLiteral(multimediaIn.Description) + "' , '" + SqlHelpers.SafeSqlLiteral(multimediaIn.Filename) + "' , '" + SqlHelpers.SafeSqlLiteral(multimediaIn.MediaType) + "' , " + multimediaIn.PropertyCode + ", " + multimediaIn.SpecialistCode + ", " + multimediaIn.TrackNumber + ")";

			try
			{
				server.Execute(sql);
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void CreateMultimediaCopy(Multimedia multimediaIn, SQLServer server) 
		{
			// Same insert as CreateMultimedia but with MediaCode included, so the new row takes
			// its code from multimediaIn instead of leaving it out.
			string sql = "insert into [Surveys - Multimedia] ([Description],[Filename],[MediaType],[PropertyCode],[MediaCode],[SpecialistCode],[TrackNumber]) values ('" + SqlHelpers.SafeSqlLiteral(multimediaIn.Description) + "' , '" + SqlHelpers.SafeSqlLiteral(multimediaIn.Filename) + "' , '" + SqlHelpers.SafeSqlLiteral(multimediaIn.MediaType) + "' , " + multimediaIn.PropertyCode + ", " + multimediaIn.MediaCode + ", " + multimediaIn.SpecialistCode + ", " + multimediaIn.TrackNumber + ")";

			try
			{
				server.Execute(sql);
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void UpdateMultimedia(Multimedia multimediaIn, SQLServer server) 
		{
			// MediaCode is set to the same value the where clause matches, so the key never
			// changes. Every other column is overwritten from multimediaIn, including
			// PropertyCode, so an update can move the media to another property.
			string sql = "update [Surveys - Multimedia] set [Description] = '" + SqlHelpers.SafeSqlLiteral(multimediaIn.Description) + "' , [Filename] = '" + SqlHelpers.SafeSqlLiteral(multimediaIn.Filename) + "' , [MediaType] = '" + SqlHelpers.SafeSqlLiteral(multimediaIn.MediaType) + "' , [PropertyCode] = " + multimediaIn.PropertyCode + ", [MediaCode] = " + multimediaIn.MediaCode + ", [SpecialistCode] = " + multimediaIn.SpecialistCode + ", [TrackNumber] = " + multimediaIn.TrackNumber + " where [MediaCode] = " + multimediaIn.MediaCode + ";";

			try
			{
				server.Execute(sql);
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void DeleteMultimedia(int MultimediaCode, SQLServer server) 
		{
			string sql = "delete from [Surveys - Multimedia] where [MediaCode] = " + MultimediaCode + ";";

			try
			{
				server.Execute(sql);
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

	}
}

/*
 * Reads and writes rows of the [Surveys - Documents] table and maps them to Document objects. Most
 * public operations come in two forms: a short overload that gets a server from
 * Core.Utilities.CreateSqlServer, and an overload taking a Common.SQLServer that does the work, so
 * a caller can share one server across several calls. Each query is built as a SQL string, with
 * integer codes written in directly and text values passed through SqlHelpers.SafeSqlLiteral
 * inside single quotes. The string is then run through GetDataTable, GetDataRow or Execute. Rows
 * are turned into Document objects by DataRowToDocument, and most failures are rethrown as
 * DataAccessException carrying the SQL text.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Transfer_Objects;
using Lifespan.Common;


/// <summary>
/// This class is the Data Access Object for the following table: [Surveys - Documents]
/// It has methods for selecting, inserting, and updating against the table.
/// </summary>
namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// The class holds no fields, so one instance can serve any number of calls; each short
	/// overload calls CreateSqlServer again on every use.
	/// </summary>
	public class DocumentDao
	{
		
		public DocumentDao()
		{
		}

        /// <summary>
        /// Returns the raw DataTable rather than Document objects; its columns are the six named in
        /// the select of the server overload.
        /// </summary>
        public DataTable SelectMultipleDocument_Datatable(Int32 PropertyCode)
        {
            return SelectMultipleDocument_Datatable(PropertyCode, Core.Utilities.CreateSqlServer());
        }

        /// <summary>
        /// The check is scoped to the document's PropertyCode, so the same description under a
        /// different property does not count as existing.
        /// </summary>
        public Boolean DocumentDescriptionExists(Document DocumentIn)
        {
            return DocumentDescriptionExists(DocumentIn, Core.Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Unlike the description check, this compares filenames across all properties, not only
        /// the document's own property.
        /// </summary>
        public Boolean DocumentFilenameExists(Document DocumentIn)
        {
            return DocumentFilenameExists(DocumentIn, Core.Utilities.CreateSqlServer());
        }

        //Selects an list of new Document
        public ArrayList SelectMultipleDocument(int PropertyCode)
		{
			return SelectMultipleDocument(PropertyCode, Core.Utilities.CreateSqlServer());
		}

		//Selects a new Document
		public Document SelectDocument(int DocumentCode)
		{
			return SelectDocument(DocumentCode, Core.Utilities.CreateSqlServer());
		}

        /// <summary>
        /// Looks up a document by its description within one property rather than by DocumentCode.
        /// </summary>
        public Document SelectDocument(int PropertyCode, String Description)
        {
            return SelectDocument(PropertyCode, Description, Core.Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Finds the row flagged as the property's main document, or null when no row is flagged.
        /// </summary>
        public Document SelectMainDocument(int PropertyCode)
        {
            return SelectMainDocument(PropertyCode, Core.Utilities.CreateSqlServer());
        }

		//Insert a new Document
		public void CreateDocument(Document DocumentIn)
		{
			CreateDocument(DocumentIn, Core.Utilities.CreateSqlServer());
		}

		//Update a new Document
		public void UpdateDocument(Document DocumentIn)
		{
			UpdateDocument(DocumentIn, Core.Utilities.CreateSqlServer());
		}

		//Delete a new Document
		public void DeleteDocument(int DocumentCode)
		{
			DeleteDocument(DocumentCode, Core.Utilities.CreateSqlServer());
		}

        /// <summary>
        /// Removes every document that belongs to the property, not a single row.
        /// </summary>
        public void DeleteMultipleDocument(Int32 PropertyCode)
        {
            DeleteMultipleDocument(PropertyCode, Core.Utilities.CreateSqlServer());
        }

		/// <summary>
		/// Builds a Document from one row by column name, so the row must contain Description,
		/// DocumentCode, Filename, FileType, PropertyCode and SpecialistCode; a missing column
		/// makes the DataRow indexer throw. Every select method that returns Document objects goes
		/// through here, so a new mapped column only needs adding once.
		/// </summary>
		public Document DataRowToDocument(DataRow myRow)
		{
			Document myDocument = new Document();
			
			myDocument.Description = ConvertAdapter.ToString(myRow["Description"]);
            myDocument.DocumentCode = ConvertAdapter.ToInt32(myRow["DocumentCode"]);
			myDocument.Filename = ConvertAdapter.ToString(myRow["Filename"]);
			myDocument.FileType = ConvertAdapter.ToString(myRow["FileType"]);
            myDocument.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
            myDocument.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);

			return myDocument;
		}

        /// <summary>
        /// Loads documents for several properties at once from a comma-separated string of codes,
        /// which PropertyCodeList rebuilds as plain integers for the IN clause. There is no
        /// try/catch here, so a parse failure or query error reaches the caller as the original
        /// exception rather than a DataAccessException. No matching rows gives an empty list.
        /// </summary>
        public ArrayList SelectDocumentsIn(string PropertyCodes, Common.SQLServer server)
        {
            ArrayList newdata = new ArrayList();

            string sql = "select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode]"
                       + "from [Surveys - Documents] where [PropertyCode] in (" + PropertyCodeList(PropertyCodes) + ");";

            DataTable table = server.GetDataTable(sql);

            for (int i = 0; i < table.Rows.Count; i++)
            {
                newdata.Add(DataRowToDocument(table.Rows[i]));
            }

            return newdata;
        }

        /// <summary>
        /// Splits on commas, trims spaces and then single quotes from each part, and parses it with
        /// int.Parse before joining the numbers back with commas; for example "'12', 7" becomes
        /// "12,7". An empty or non-integer part throws FormatException, and so does an empty input
        /// string, because it splits into one empty part.
        /// </summary>
        private static string PropertyCodeList(string PropertyCodes)
        {
            string list = "";

            foreach (string part in PropertyCodes.Split(','))
            {
                int code = int.Parse(part.Trim().Trim('\''));

                // The comma goes in only before the second and later entries, so the list has no
                // leading or trailing separator.
                if (list.Length > 0)
                {
                    list = list + ",";
                }

                list = list + code;
            }

            return list;
        }

        /// <summary>
        /// Returns true when at least one row matches, so duplicate descriptions still give true;
        /// the returned column is never read, only the row count.
        /// </summary>
        public Boolean DocumentDescriptionExists(Document DocumentIn, Common.SQLServer server)
        {
            string sql = "select [Description]"
                      + "from [Surveys - Documents] where [PropertyCode] = " + DocumentIn.PropertyCode 
                      + " and Description = '" + SqlHelpers.SafeSqlLiteral(DocumentIn.Description) + "';";
            try
            {
                DataTable table = server.GetDataTable(sql);

                if (table.Rows.Count == 0)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                // Any failure, connection errors included, is wrapped together with the SQL text
                // that was run.
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// The filename is matched exactly across the whole table, whatever the document's
        /// PropertyCode.
        /// </summary>
        public Boolean DocumentFilenameExists(Document DocumentIn, Common.SQLServer server)
        {
            string sql = "select [Filename]"
                      + "from [Surveys - Documents] where Filename = '" 
                      + SqlHelpers.SafeSqlLiteral(DocumentIn.Filename) + "';";
            try
            {
                DataTable table = server.GetDataTable(sql);

                if (table.Rows.Count == 0)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
        
        /// <summary>
        /// Filters on PropertyCode only; a property without documents gives an empty table rather
        /// than null.
        /// </summary>
        public DataTable SelectMultipleDocument_Datatable(int PropertyCode, Common.SQLServer server)
        {
            string sql = "select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode]"
                       + "from [Surveys - Documents] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                return server.GetDataTable(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

		//Input: property code, some server
		//Output: arraylist of new Document
		//Purpose: Return all the Document in [Surveys - Documents] with the specified PropertyCode as an arraylist
		public ArrayList SelectMultipleDocument(int PropertyCode, Common.SQLServer server)
		{
			ArrayList newdata = new ArrayList();

            // Errors from the query arrive already wrapped as DataAccessException by the DataTable
            // method, which is why this method has no try/catch of its own.
            DataTable table = SelectMultipleDocument_Datatable(PropertyCode, server);
			
			for (int i = 0; i < table.Rows.Count; i++)
			{
				newdata.Add(DataRowToDocument(table.Rows[i]));
			}
			return newdata;
		}
		
		//Input: document code, some connection
		//Output: a new Document
		//Purpose: Return a specific Document in [Surveys - Documents]
		public Document SelectDocument(int DocumentCode, Common.SQLServer server)
		{

            // A null row from GetDataRow means no document has this code, and the caller receives
            // null instead of an exception.
            string sql = "select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode]"
                       + "from [Surveys - Documents] where [DocumentCode] = " + DocumentCode + ";";
            try
            {
                DataRow data = server.GetDataRow(sql);
                if (data == null)
                {
                    return null;
                }

                return DataRowToDocument(data);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
		}

        /// <summary>
        /// Matches the description exactly within one property and returns null when nothing
        /// matches; it is the row-returning counterpart of DocumentDescriptionExists.
        /// </summary>
        public Document SelectDocument(int PropertyCode, string Description, Common.SQLServer server)
        {
            string sql = "select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode] "
                       + "from [Surveys - Documents] where [PropertyCode] = " + PropertyCode 
                       + " and [Description] = '" + SqlHelpers.SafeSqlLiteral(Description) + "';";
            try
            {
                DataRow data = server.GetDataRow(sql);
                if (data == null)
                {
                    return null;
                }

                return DataRowToDocument(data);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// MainDocument is used only as a filter; DataRowToDocument does not read it, so the
        /// returned Document does not carry that flag.
        /// </summary>
        public Document SelectMainDocument(int PropertyCode, Common.SQLServer server)
        {
            string sql = "select [Description],[Filename],[DocumentCode],[FileType],[PropertyCode],[SpecialistCode] "
                       + "from [Surveys - Documents] where [PropertyCode] = " + PropertyCode + " and [MainDocument] = 1";
            try
            {
                DataRow data = server.GetDataRow(sql);
                if (data == null)
                {
                    return null;
                }

                return DataRowToDocument(data);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

		//Input: a Document, some connection
		//Purpose: Inputs a record into [Surveys - Documents]
		public void CreateDocument(Document DocumentIn, Common.SQLServer server)
		{
			string sql = "";
			// DocumentCode is left out of the column list, so the new row's code is set by the
			// table, not taken from DocumentIn.DocumentCode.
			sql += "insert into [Surveys - Documents] ([Description],[Filename],[FileType],[PropertyCode],[SpecialistCode]) values ('"
                + SqlHelpers.SafeSqlLiteral(DocumentIn.Description) + "' , '" + SqlHelpers.SafeSqlLiteral(DocumentIn.Filename) + "' , '" + SqlHelpers.SafeSqlLiteral(DocumentIn.FileType) 
				+ "' , " + DocumentIn.PropertyCode + ", " + DocumentIn.SpecialistCode + ")";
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
        /// Unlike CreateDocument, writes DocumentIn.DocumentCode explicitly, so the inserted row
        /// keeps the code the object already has.
        /// </summary>
        public void CreateDocumentCopy(Document DocumentIn, Common.SQLServer server)
        {
            string sql = "";
            sql += "insert into [Surveys - Documents] ([DocumentCode],[Description],[Filename],[FileType],[PropertyCode],[SpecialistCode]) values ("
                + DocumentIn.DocumentCode + ", '" + SqlHelpers.SafeSqlLiteral(DocumentIn.Description) + "' , '" + SqlHelpers.SafeSqlLiteral(DocumentIn.Filename) + "' , '" + SqlHelpers.SafeSqlLiteral(DocumentIn.FileType)
                + "' , " + DocumentIn.PropertyCode + ", " + DocumentIn.SpecialistCode + ")";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
		
		//Input: a Document, some connection
		//Purpose: An action query to update properties (if necessary) in the [Surveys - Documents] with the based Document data
		public void UpdateDocument(Document DocumentIn, Common.SQLServer server)
		{
			string sql = "";
			// The row is found by DocumentCode, and the same value is written back into
			// [DocumentCode], leaving it unchanged. Every other mapped column is overwritten from
			// DocumentIn, so the object must carry all fields, not only the edited ones. This
			// method does not check whether any row matched.
			sql += "update [Surveys - Documents] set [Description] = '" + SqlHelpers.SafeSqlLiteral(DocumentIn.Description) + "' , [Filename] = '" 
				  + SqlHelpers.SafeSqlLiteral(DocumentIn.Filename) + "' , [FileType] = '" + SqlHelpers.SafeSqlLiteral(DocumentIn.FileType) 
				  + "' , [PropertyCode] = " + DocumentIn.PropertyCode + ", [DocumentCode] = " + DocumentIn.DocumentCode 
                  + ", [SpecialistCode] = " + DocumentIn.SpecialistCode + " where [DocumentCode] = " + DocumentIn.DocumentCode + ";";

			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}
		
		//Input: a document code, some connection
		//Purpose: An Action query to delete the [Surveys - Documents] that has the specified DocumentCode
		public void DeleteDocument(int DocumentCode, Common.SQLServer server)
		{
			// Removes the row with this code; this method does not treat a code with no row as an
			// error.
			string sql = "delete from [Surveys - Documents] where [DocumentCode] = " + DocumentCode + ";";
			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

        public void DeleteMultipleDocument(Int32 PropertyCode, Common.SQLServer server)
        {
            // Deletes all documents of the property in a single statement.
            string sql = "delete from [Surveys - Documents] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
	}
}

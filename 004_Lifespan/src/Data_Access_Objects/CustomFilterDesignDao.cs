/*
 * Reads and writes saved filter designs in the [Custom Filters] table. Listing goes through the
 * server object's GetDataTable; creating, updating and deleting each open a connection from the
 * server's connection string and run a command built by Command, which binds every design field as
 * a parameter. Any failure is rethrown as a DataAccessException carrying the SQL text.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Data access for saved property-list filters ([Custom Filters]). Values go in as parameters,
	/// on a connection of their own to the server's database.
	/// </summary>
	public class CustomFilterDesignDao
	{
		public CustomFilterDesignDao(){}

		/// <summary>
		/// Maps one row from the select below; ConvertAdapter turns each column value into the
		/// design's field type.
		/// </summary>
		public CustomFilterDesign DataRowToCustomFilterDesign(DataRow myRow)
		{
			CustomFilterDesign design = new CustomFilterDesign();
			design.CustomFilterCode = ConvertAdapter.ToInt32(myRow["CustomFilterCode"]);
			design.Name = ConvertAdapter.ToString(myRow["Name"]);
			design.UserName = ConvertAdapter.ToString(myRow["UserName"]);
			design.FilterDesignXml = ConvertAdapter.ToString(myRow["FilterDesignXml"]);
			return design;
		}

		/// <summary>
		/// Binds all four parameters whatever the statement uses, so one helper serves insert,
		/// update and delete; null strings become DBNull, and the XML is sent as a Text parameter.
		/// </summary>
		private static SqlCommand Command(SqlConnection connection, string sql, CustomFilterDesign design)
		{
			SqlCommand command = new SqlCommand(sql, connection);
			command.Parameters.AddWithValue("@CustomFilterCode", design.CustomFilterCode);
			command.Parameters.AddWithValue("@Name", (object)design.Name ?? DBNull.Value);
			command.Parameters.AddWithValue("@UserName", (object)design.UserName ?? DBNull.Value);
			command.Parameters.Add("@FilterDesignXml", SqlDbType.Text).Value = (object)design.FilterDesignXml ?? DBNull.Value;
			return command;
		}

		/// <summary>Every saved filter, ordered by name.</summary>
		public List<CustomFilterDesign> SelectMultipleCustomFilterDesign(SQLServer server)
		{
			string csql = "select [CustomFilterCode],[Name],[UserName],[FilterDesignXml] from [Custom Filters] order by [Name];";
			try
			{
				List<CustomFilterDesign> data = new List<CustomFilterDesign>();
				foreach (DataRow row in server.GetDataTable(csql).Rows)
					data.Add(DataRowToCustomFilterDesign(row));
				return data;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}

		/// <summary>Stores a new filter and returns its code.</summary>
		public int CreateCustomFilterDesign(CustomFilterDesign design, SQLServer server)
		{
			// scope_identity() gives the identity produced by this insert in this scope, cast to
			// int and returned as the new filter's code.
			string csql = "insert into [Custom Filters] ([Name],[UserName],[FilterDesignXml]) values (@Name, @UserName, @FilterDesignXml); select cast(scope_identity() as int);";
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					connection.Open();
					return ConvertAdapter.ToInt32(Command(connection, csql, design).ExecuteScalar());
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}

		public void UpdateCustomFilterDesign(CustomFilterDesign design, SQLServer server)
		{
			string csql = "update [Custom Filters] set [Name] = @Name, [UserName] = @UserName, [FilterDesignXml] = @FilterDesignXml where [CustomFilterCode] = @CustomFilterCode;";
			Execute(csql, design, server);
		}

		public void DeleteCustomFilterDesign(CustomFilterDesign design, SQLServer server)
		{
			// Only CustomFilterCode is used by this statement, though Command binds every field.
			Execute("delete from [Custom Filters] where [CustomFilterCode] = @CustomFilterCode;", design, server);
		}

		private static void Execute(string csql, CustomFilterDesign design, SQLServer server)
		{
			// A new connection per call, closed by the using block even when the command throws.
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					connection.Open();
					Command(connection, csql, design).ExecuteNonQuery();
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}
	}
}

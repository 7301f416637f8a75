/*
 * Reads and writes survey records in the [Surveys - Ecohomes] table, keyed by PropertyCode, using
 * the Lifespan.Transfer_Objects.Ecohomes object as the in-memory form, and copies records into the
 * [Surveys - Ecohomes - Archive] table. Each operation builds its whole SQL statement as one
 * string. Numbers are concatenated directly, and text fields are placed between single quotes
 * after passing through SqlHelpers.SafeSqlLiteral. The statement is then handed to a
 * Lifespan.Common.SQLServer. The single-argument overloads get a new server from
 * Lifespan.Core.Utilities.CreateSqlServer and forward to the overloads that take a server. Reads
 * return through DatarowToEcohomes, and failures inside the try blocks are rethrown as
 * DataAccessException carrying the SQL text. Adding or renaming a column means editing the select
 * list, both insert statements, the update set list and the row mapping together.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Holds no fields, so every method depends only on its arguments. One instance can be shared,
	/// or a new one can be created for each call, with the same results.
	/// </summary>
	public class EcohomesDao 
	{
		/// <summary>
		/// Nothing to initialise because the class keeps no state; the server is always supplied
		/// per call or created inside the convenience overloads.
		/// </summary>
		public EcohomesDao()
		{
		}

		/// <summary>
		/// Convenience overload for reading one record. A new server is created for this call only,
		/// and the result is whatever the two-argument overload returns, including null when no row
		/// has this PropertyCode.
		/// </summary>
		public Lifespan.Transfer_Objects.Ecohomes SelectEcohomes(int PropertyCode)
		{
			// Callers that already hold a server, for example to run several statements on it,
			// should call the two-argument overload directly instead of this one.
			return SelectEcohomes(PropertyCode, Lifespan.Core.Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Inserts through a server made just for this call; the statement itself is built in the
		/// two-argument overload below.
		/// </summary>
		public void CreateEcohomes(Lifespan.Transfer_Objects.Ecohomes ecohomesIn)
		{
			// The object is passed on unchanged; no field is checked or filled in before the
			// insert.
			CreateEcohomes(ecohomesIn, Lifespan.Core.Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Update through a server made for this call; the row to change is chosen by
		/// ecohomesIn.PropertyCode, not by EcohomesCode.
		/// </summary>
		public void UpdateEcohomes(Lifespan.Transfer_Objects.Ecohomes ecohomesIn)
		{
			// Everything, including the rewriting of every column, happens in the two-argument
			// overload.
			UpdateEcohomes(ecohomesIn, Lifespan.Core.Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Delete through a server made for this call; every row carrying this PropertyCode is
		/// removed.
		/// </summary>
		public void DeleteEcohomes(int PropertyCode)
		{
			// No archive copy is made on this path; CreateEcohomesArchive has to be called
			// separately beforehand if one is wanted.
			DeleteEcohomes(PropertyCode, Lifespan.Core.Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Builds a transfer object from a row whose columns carry the names selected in
		/// SelectEcohomes. Each value passes through the ConvertAdapter method that matches the
		/// target property's type. Reading a column the row does not have makes the DataRow indexer
		/// throw an ArgumentException. The method is public, so a row obtained elsewhere can be
		/// converted too, as long as it has all of these columns.
		/// </summary>
		public Lifespan.Transfer_Objects.Ecohomes DatarowToEcohomes(DataRow myRow)
		{
			// A new object for every row, so the caller owns the result and later changes to it do
			// not affect the DataRow.
			Lifespan.Transfer_Objects.Ecohomes ecohomesOut = new Lifespan.Transfer_Objects.Ecohomes();

			// PropertyCode is the value that SelectEcohomes, UpdateEcohomes and DeleteEcohomes all
			// filter on.
			ecohomesOut.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			// EcohomesCode is read here, but neither insert statement gives it a value and the
			// update never sets it. Whatever the database holds for it is only ever read back.
			ecohomesOut.EcohomesCode = ConvertAdapter.ToInt32(myRow["EcohomesCode"]);
			// SiteReference, HouseType, AgeBand and Comments are the text fields. On the write
			// side each is placed between single quotes after SqlHelpers.SafeSqlLiteral.
			ecohomesOut.SiteReference = ConvertAdapter.ToString(myRow["SiteReference"]);
			ecohomesOut.HouseType = ConvertAdapter.ToString(myRow["HouseType"]);
			ecohomesOut.AgeBand = ConvertAdapter.ToString(myRow["AgeBand"]);
			// Most of the scoring items, from here down to WasTotal, are read with ToInt16, so the
			// transfer object holds them as 16-bit integers. The write methods concatenate them
			// back as plain numbers.
			ecohomesOut.Man1 = ConvertAdapter.ToInt16(myRow["Man1"]);
			ecohomesOut.Man1a = ConvertAdapter.ToInt16(myRow["Man1a"]);
			ecohomesOut.Man1b = ConvertAdapter.ToInt16(myRow["Man1b"]);
			ecohomesOut.Man1bOption1 = ConvertAdapter.ToInt16(myRow["Man1bOption1"]);
			ecohomesOut.Man1bOption2 = ConvertAdapter.ToInt16(myRow["Man1bOption2"]);
			ecohomesOut.Man2 = ConvertAdapter.ToInt16(myRow["Man2"]);
			ecohomesOut.Man2a = ConvertAdapter.ToInt16(myRow["Man2a"]);
			ecohomesOut.Man2b = ConvertAdapter.ToInt16(myRow["Man2b"]);
			ecohomesOut.Man3 = ConvertAdapter.ToInt16(myRow["Man3"]);
			ecohomesOut.Man3a = ConvertAdapter.ToInt16(myRow["Man3a"]);
			ecohomesOut.Man3b = ConvertAdapter.ToInt16(myRow["Man3b"]);
			ecohomesOut.Man4 = ConvertAdapter.ToInt16(myRow["Man4"]);
			ecohomesOut.Man4a = ConvertAdapter.ToInt16(myRow["Man4a"]);
			ecohomesOut.Man4aOption1a = ConvertAdapter.ToInt16(myRow["Man4aOption1a"]);
			ecohomesOut.Man4aOption1b = ConvertAdapter.ToInt16(myRow["Man4aOption1b"]);
			ecohomesOut.Man4aOption2 = ConvertAdapter.ToInt16(myRow["Man4aOption2"]);
			// ManTotal is taken as stored. Nothing in this class adds up Man1 to Man4, so a total
			// is only as current as the last write that set it.
			ecohomesOut.ManTotal = ConvertAdapter.ToInt16(myRow["ManTotal"]);
			ecohomesOut.Ene1 = ConvertAdapter.ToInt16(myRow["Ene1"]);
			ecohomesOut.Ene1a = ConvertAdapter.ToInt16(myRow["Ene1a"]);
			ecohomesOut.Ene1aOption1 = ConvertAdapter.ToInt16(myRow["Ene1aOption1"]);
			ecohomesOut.Ene1aOption2 = ConvertAdapter.ToInt16(myRow["Ene1aOption2"]);
			ecohomesOut.Ene1b = ConvertAdapter.ToInt16(myRow["Ene1b"]);
			ecohomesOut.Ene1bOption1 = ConvertAdapter.ToInt16(myRow["Ene1bOption1"]);
			ecohomesOut.Ene1bOption2 = ConvertAdapter.ToInt16(myRow["Ene1bOption2"]);
			ecohomesOut.Ene1bOption3 = ConvertAdapter.ToInt16(myRow["Ene1bOption3"]);
			ecohomesOut.Ene1c = ConvertAdapter.ToInt16(myRow["Ene1c"]);
			ecohomesOut.Ene1d = ConvertAdapter.ToInt16(myRow["Ene1d"]);
			ecohomesOut.Ene1e = ConvertAdapter.ToInt16(myRow["Ene1e"]);
			ecohomesOut.Ene1eOption1 = ConvertAdapter.ToInt16(myRow["Ene1eOption1"]);
			ecohomesOut.Ene1eOption2 = ConvertAdapter.ToInt16(myRow["Ene1eOption2"]);
			ecohomesOut.Ene1eOption3 = ConvertAdapter.ToInt16(myRow["Ene1eOption3"]);
			ecohomesOut.Ene1f = ConvertAdapter.ToInt16(myRow["Ene1f"]);
			ecohomesOut.Ene2 = ConvertAdapter.ToInt16(myRow["Ene2"]);
			ecohomesOut.Ene2a = ConvertAdapter.ToInt16(myRow["Ene2a"]);
			ecohomesOut.Ene2b = ConvertAdapter.ToInt16(myRow["Ene2b"]);
			ecohomesOut.Ene2c = ConvertAdapter.ToInt16(myRow["Ene2c"]);
			ecohomesOut.Ene2d = ConvertAdapter.ToInt16(myRow["Ene2d"]);
			ecohomesOut.Ene3 = ConvertAdapter.ToInt16(myRow["Ene3"]);
			ecohomesOut.Ene3a = ConvertAdapter.ToInt16(myRow["Ene3a"]);
			ecohomesOut.Ene3aOption1 = ConvertAdapter.ToInt16(myRow["Ene3aOption1"]);
			ecohomesOut.Ene3aOption2 = ConvertAdapter.ToInt16(myRow["Ene3aOption2"]);
			ecohomesOut.Ene3b = ConvertAdapter.ToInt16(myRow["Ene3b"]);
			// Ene4 and its SAP-value and option fields are the only section items read as double.
			// When written, these values are turned into text by string concatenation, which uses
			// the double's ToString.
			ecohomesOut.Ene4 = ConvertAdapter.ToDouble(myRow["Ene4"]);
			ecohomesOut.Ene4CurrentRdSapValue = ConvertAdapter.ToDouble(myRow["Ene4CurrentRdSapValue"]);
			ecohomesOut.Ene4TypicalSapValue = ConvertAdapter.ToDouble(myRow["Ene4TypicalSapValue"]);
			ecohomesOut.Ene4a = ConvertAdapter.ToDouble(myRow["Ene4a"]);
			ecohomesOut.Ene4aOption1 = ConvertAdapter.ToDouble(myRow["Ene4aOption1"]);
			ecohomesOut.Ene4aOption2 = ConvertAdapter.ToDouble(myRow["Ene4aOption2"]);
			ecohomesOut.Ene5 = ConvertAdapter.ToInt16(myRow["Ene5"]);
			ecohomesOut.Ene5a = ConvertAdapter.ToInt16(myRow["Ene5a"]);
			ecohomesOut.Ene6 = ConvertAdapter.ToInt16(myRow["Ene6"]);
			ecohomesOut.Ene6a = ConvertAdapter.ToInt16(myRow["Ene6a"]);
			ecohomesOut.Ene6b = ConvertAdapter.ToInt16(myRow["Ene6b"]);
			// EneTotal is the one section total read as double; the other section totals are read
			// as Int16.
			ecohomesOut.EneTotal = ConvertAdapter.ToDouble(myRow["EneTotal"]);
			// Tra1IsRural is the only boolean column. The write methods turn it back into SQL
			// through SqlHelpers.ConvertBooleanToBit instead of concatenating it.
			ecohomesOut.Tra1IsRural = ConvertAdapter.ToBoolean(myRow["Tra1IsRural"]);
			// Both the urban and the rural option fields are read whatever Tra1IsRural holds; no
			// branch here picks one set over the other.
			ecohomesOut.Tra1 = ConvertAdapter.ToInt16(myRow["Tra1"]);
			ecohomesOut.Tra1UrbanOption1 = ConvertAdapter.ToInt16(myRow["Tra1UrbanOption1"]);
			ecohomesOut.Tra1UrbanOption2 = ConvertAdapter.ToInt16(myRow["Tra1UrbanOption2"]);
			ecohomesOut.Tra1RuralOption1 = ConvertAdapter.ToInt16(myRow["Tra1RuralOption1"]);
			ecohomesOut.Tra1RuralOption2 = ConvertAdapter.ToInt16(myRow["Tra1RuralOption2"]);
			ecohomesOut.Tra1RuralOption3 = ConvertAdapter.ToInt16(myRow["Tra1RuralOption3"]);
			ecohomesOut.Tra1RuralOption4 = ConvertAdapter.ToInt16(myRow["Tra1RuralOption4"]);
			// TraTotal, like the other section totals, is copied as stored rather than derived
			// from the Tra1 fields.
			ecohomesOut.TraTotal = ConvertAdapter.ToInt16(myRow["TraTotal"]);
			ecohomesOut.Pol1 = ConvertAdapter.ToInt16(myRow["Pol1"]);
			ecohomesOut.Pol1a = ConvertAdapter.ToInt16(myRow["Pol1a"]);
			ecohomesOut.Pol1aOption1 = ConvertAdapter.ToInt16(myRow["Pol1aOption1"]);
			ecohomesOut.Pol1aOption2 = ConvertAdapter.ToInt16(myRow["Pol1aOption2"]);
			ecohomesOut.PolTotal = ConvertAdapter.ToInt16(myRow["PolTotal"]);
			// The Wat1 group runs from Wat1a to Wat1i plus the three Wat1c options. Every one of
			// them is read separately, even though only Wat1 and WatTotal look like summary
			// values.
			ecohomesOut.Wat1 = ConvertAdapter.ToInt16(myRow["Wat1"]);
			ecohomesOut.Wat1a = ConvertAdapter.ToInt16(myRow["Wat1a"]);
			ecohomesOut.Wat1b = ConvertAdapter.ToInt16(myRow["Wat1b"]);
			ecohomesOut.Wat1c = ConvertAdapter.ToInt16(myRow["Wat1c"]);
			ecohomesOut.Wat1cOption1 = ConvertAdapter.ToInt16(myRow["Wat1cOption1"]);
			ecohomesOut.Wat1cOption2 = ConvertAdapter.ToInt16(myRow["Wat1cOption2"]);
			ecohomesOut.Wat1cOption3 = ConvertAdapter.ToInt16(myRow["Wat1cOption3"]);
			ecohomesOut.Wat1d = ConvertAdapter.ToInt16(myRow["Wat1d"]);
			ecohomesOut.Wat1e = ConvertAdapter.ToInt16(myRow["Wat1e"]);
			ecohomesOut.Wat1f = ConvertAdapter.ToInt16(myRow["Wat1f"]);
			ecohomesOut.Wat1g = ConvertAdapter.ToInt16(myRow["Wat1g"]);
			ecohomesOut.Wat1h = ConvertAdapter.ToInt16(myRow["Wat1h"]);
			ecohomesOut.Wat1i = ConvertAdapter.ToInt16(myRow["Wat1i"]);
			ecohomesOut.Wat2 = ConvertAdapter.ToInt16(myRow["Wat2"]);
			ecohomesOut.Wat2a = ConvertAdapter.ToInt16(myRow["Wat2a"]);
			ecohomesOut.WatTotal = ConvertAdapter.ToInt16(myRow["WatTotal"]);
			ecohomesOut.Hea1 = ConvertAdapter.ToInt16(myRow["Hea1"]);
			ecohomesOut.Hea1a = ConvertAdapter.ToInt16(myRow["Hea1a"]);
			ecohomesOut.Hea2 = ConvertAdapter.ToInt16(myRow["Hea2"]);
			ecohomesOut.Hea2a = ConvertAdapter.ToInt16(myRow["Hea2a"]);
			ecohomesOut.Hea3 = ConvertAdapter.ToInt16(myRow["Hea3"]);
			ecohomesOut.Hea3a = ConvertAdapter.ToInt16(myRow["Hea3a"]);
			ecohomesOut.Hea3aOption1 = ConvertAdapter.ToInt16(myRow["Hea3aOption1"]);
			ecohomesOut.Hea3aOption2 = ConvertAdapter.ToInt16(myRow["Hea3aOption2"]);
			ecohomesOut.Hea3aOption3 = ConvertAdapter.ToInt16(myRow["Hea3aOption3"]);
			ecohomesOut.Hea3aOption4 = ConvertAdapter.ToInt16(myRow["Hea3aOption4"]);
			ecohomesOut.HeaTotal = ConvertAdapter.ToInt16(myRow["HeaTotal"]);
			ecohomesOut.Was1 = ConvertAdapter.ToInt16(myRow["Was1"]);
			ecohomesOut.Was1a = ConvertAdapter.ToInt16(myRow["Was1a"]);
			ecohomesOut.Was1b = ConvertAdapter.ToInt16(myRow["Was1b"]);
			ecohomesOut.Was1c = ConvertAdapter.ToInt16(myRow["Was1c"]);
			ecohomesOut.Was1d = ConvertAdapter.ToInt16(myRow["Was1d"]);
			ecohomesOut.Was2 = ConvertAdapter.ToInt16(myRow["Was2"]);
			ecohomesOut.Was2a = ConvertAdapter.ToInt16(myRow["Was2a"]);
			ecohomesOut.Was2aOption1 = ConvertAdapter.ToInt16(myRow["Was2aOption1"]);
			ecohomesOut.Was2aOption2 = ConvertAdapter.ToInt16(myRow["Was2aOption2"]);
			ecohomesOut.Was3 = ConvertAdapter.ToInt16(myRow["Was3"]);
			ecohomesOut.Was3a = ConvertAdapter.ToInt16(myRow["Was3a"]);
			ecohomesOut.WasTotal = ConvertAdapter.ToInt16(myRow["WasTotal"]);
			// Total is read as a double and, like the section totals, is never recomputed here
			// from the section values.
			ecohomesOut.Total = ConvertAdapter.ToDouble(myRow["Total"]);
			// Comments is read as text. It is the last text field and is written back quoted, just
			// like SiteReference.
			ecohomesOut.Comments = ConvertAdapter.ToString(myRow["Comments"]);
			// Both dates use ToNullableDateTime, so either property can hold no date. On the write
			// side, ConvertDateSqlString produces the whole SQL expression for each date, since
			// the statement text adds no quotes around it.
			ecohomesOut.AssessmentDate = ConvertAdapter.ToNullableDateTime(myRow["AssessmentDate"]);
			ecohomesOut.LastUpdatedDate = ConvertAdapter.ToNullableDateTime(myRow["LastUpdatedDate"]);

			// The object is returned fully populated; no field is left for the caller to fill.
			return ecohomesOut;
		}
        
		/// <summary>
		/// Reads one record by putting PropertyCode straight into the where clause; for example, 42
		/// gives "... where [PropertyCode] = 42;". It returns null when GetDataRow yields no row.
		/// Otherwise the row is mapped through DatarowToEcohomes.
		/// </summary>
		public Lifespan.Transfer_Objects.Ecohomes SelectEcohomes(int PropertyCode, Lifespan.Common.SQLServer server)
		{			
			// The select list names every column that DatarowToEcohomes reads. If a column is
			// dropped here but still read there, the mapping throws, and that error is then
			// wrapped as a DataAccessException.
			string sql = "select " +
				"[PropertyCode]," +
				"[EcohomesCode]," +
				"[SiteReference]," +
				"[HouseType]," +
				"[AgeBand]," +
				"[Man1]," +
				"[Man1a]," +
				"[Man1b]," +
				"[Man1bOption1]," +
				"[Man1bOption2]," +
				"[Man2]," +
				"[Man2a]," +
				"[Man2b]," +
				"[Man3]," +
				"[Man3a]," +
				"[Man3b]," +
				"[Man4]," +
				"[Man4a]," +
				"[Man4aOption1a]," +
				"[Man4aOption1b]," +
				"[Man4aOption2]," +
				"[ManTotal]," +
				"[Ene1]," +
				"[Ene1a]," +
				"[Ene1aOption1]," +
				"[Ene1aOption2]," +
				"[Ene1b]," +
				"[Ene1bOption1]," +
				"[Ene1bOption2]," +
				"[Ene1bOption3]," +
				"[Ene1c]," +
				"[Ene1d]," +
				"[Ene1e]," +
				"[Ene1eOption1]," +
				"[Ene1eOption2]," +
				"[Ene1eOption3]," +
				"[Ene1f]," +
				"[Ene2]," +
				"[Ene2a]," +
				"[Ene2b]," +
				"[Ene2c]," +
				"[Ene2d]," +
				"[Ene3]," +
				"[Ene3a]," +
				"[Ene3aOption1]," +
				"[Ene3aOption2]," +
				"[Ene3b]," +
				"[Ene4]," +
				"[Ene4CurrentRdSapValue]," +
				"[Ene4TypicalSapValue]," +
				"[Ene4a]," +
				"[Ene4aOption1]," +
				"[Ene4aOption2]," +
				"[Ene5]," +
				"[Ene5a]," +
				"[Ene6]," +
				"[Ene6a]," +
				"[Ene6b]," +
				"[EneTotal]," +
				"[Tra1IsRural]," +
				"[Tra1]," +
				"[Tra1UrbanOption1]," +
				"[Tra1UrbanOption2]," +
				"[Tra1RuralOption1]," +
				"[Tra1RuralOption2]," +
				"[Tra1RuralOption3]," +
				"[Tra1RuralOption4]," +
				"[TraTotal]," +
				"[Pol1]," +
				"[Pol1a]," +
				"[Pol1aOption1]," +
				"[Pol1aOption2]," +
				"[PolTotal]," +
				"[Wat1]," +
				"[Wat1a]," +
				"[Wat1b]," +
				"[Wat1c]," +
				"[Wat1cOption1]," +
				"[Wat1cOption2]," +
				"[Wat1cOption3]," +
				"[Wat1d]," +
				"[Wat1e]," +
				"[Wat1f]," +
				"[Wat1g]," +
				"[Wat1h]," +
				"[Wat1i]," +
				"[Wat2]," +
				"[Wat2a]," +
				"[WatTotal]," +
				"[Hea1]," +
				"[Hea1a]," +
				"[Hea2]," +
				"[Hea2a]," +
				"[Hea3]," +
				"[Hea3a]," +
				"[Hea3aOption1]," +
				"[Hea3aOption2]," +
				"[Hea3aOption3]," +
				"[Hea3aOption4]," +
				"[HeaTotal]," +
				"[Was1]," +
				"[Was1a]," +
				"[Was1b]," +
				"[Was1c]," +
				"[Was1d]," +
				"[Was2]," +
				"[Was2a]," +
				"[Was2aOption1]," +
				"[Was2aOption2]," +
				"[Was3]," +
				"[Was3a]," +
				"[WasTotal]," +
				"[Total]," +
				"[Comments]," +
				"[AssessmentDate]," +
				"[LastUpdatedDate] from [Surveys - Ecohomes] where [PropertyCode] = " + PropertyCode + ";";
 			// The try covers both the query and the mapping. A column or conversion failure in
 			// DatarowToEcohomes is therefore also reported with this SQL text.
 			try
			{
 				// GetDataRow is given the complete statement text and returns a single DataRow or
 				// null; the where clause on PropertyCode is what chooses the row.
 				DataRow dr = server.GetDataRow(sql);

				// No matching row is passed to the caller as null, not as an exception, so callers
				// must check the result before using it.
				if (dr == null)
				{
					// Null here means no row for this PropertyCode.
					return null;
				}
				else
				{
					// Only this branch builds an object.
					return DatarowToEcohomes(dr);
				}				
			}
			catch (Exception ex)
			{
				// The original exception becomes the inner exception, and the failing SQL goes
				// with it, so the caller can see both the statement and the cause.
				throw new Lifespan.Common.DataAccessException(sql, ex);		
			}
		}
        
        
		/// <summary>
		/// Inserts one new row from the object. The values list is positional: its Nth entry fills
		/// the Nth column named in the list, so a column added to one list must go in the same
		/// place in the other. Text fields go between quotes after SafeSqlLiteral. Numbers are
		/// concatenated as they are. Tra1IsRural goes through ConvertBooleanToBit, and the two
		/// dates go through ConvertDateSqlString.
		/// </summary>
		public void CreateEcohomes(Lifespan.Transfer_Objects.Ecohomes ecohomesIn, Lifespan.Common.SQLServer server)
		{
			// EcohomesCode is absent from the column list, so this statement supplies no value for
			// it. With PropertyCode 42, the value part starts "values (42, '", followed by the
			// SafeSqlLiteral form of SiteReference and then "' , '".
			string sql = 
				"insert into [Surveys - Ecohomes] (" +
				"[PropertyCode]," +
				"[SiteReference]," +
				"[HouseType]," +
				"[AgeBand]," +
				"[Man1]," +
				"[Man1a]," +
				"[Man1b]," +
				"[Man1bOption1]," +
				"[Man1bOption2]," +
				"[Man2]," +
				"[Man2a]," +
				"[Man2b]," +
				"[Man3]," +
				"[Man3a]," +
				"[Man3b]," +
				"[Man4]," +
				"[Man4a]," +
				"[Man4aOption1a]," +
				"[Man4aOption1b]," +
				"[Man4aOption2]," +
				"[ManTotal]," +
				"[Ene1]," +
				"[Ene1a]," +
				"[Ene1aOption1]," +
				"[Ene1aOption2]," +
				"[Ene1b]," +
				"[Ene1bOption1]," +
				"[Ene1bOption2]," +
				"[Ene1bOption3]," +
				"[Ene1c]," +
				"[Ene1d]," +
				"[Ene1e]," +
				"[Ene1eOption1]," +
				"[Ene1eOption2]," +
				"[Ene1eOption3]," +
				"[Ene1f]," +
				"[Ene2]," +
				"[Ene2a]," +
				"[Ene2b]," +
				"[Ene2c]," +
				"[Ene2d]," +
				"[Ene3]," +
				"[Ene3a]," +
				"[Ene3aOption1]," +
				"[Ene3aOption2]," +
				"[Ene3b]," +
				"[Ene4]," +
				"[Ene4CurrentRdSapValue]," +
				"[Ene4TypicalSapValue]," +
				"[Ene4a]," +
				"[Ene4aOption1]," +
				"[Ene4aOption2]," +
				"[Ene5]," +
				"[Ene5a]," +
				"[Ene6]," +
				"[Ene6a]," +
				"[Ene6b]," +
				"[EneTotal]," +
				"[Tra1IsRural]," +
				"[Tra1]," +
				"[Tra1UrbanOption1]," +
				"[Tra1UrbanOption2]," +
				"[Tra1RuralOption1]," +
				"[Tra1RuralOption2]," +
				"[Tra1RuralOption3]," +
				"[Tra1RuralOption4]," +
				"[TraTotal]," +
				"[Pol1]," +
				"[Pol1a]," +
				"[Pol1aOption1]," +
				"[Pol1aOption2]," +
				"[PolTotal]," +
				"[Wat1]," +
				"[Wat1a]," +
				"[Wat1b]," +
				"[Wat1c]," +
				"[Wat1cOption1]," +
				"[Wat1cOption2]," +
				"[Wat1cOption3]," +
				"[Wat1d]," +
				"[Wat1e]," +
				"[Wat1f]," +
				"[Wat1g]," +
				"[Wat1h]," +
				"[Wat1i]," +
				"[Wat2]," +
				"[Wat2a]," +
				"[WatTotal]," +
				"[Hea1]," +
				"[Hea1a]," +
				"[Hea2]," +
				"[Hea2a]," +
				"[Hea3]," +
				"[Hea3a]," +
				"[Hea3aOption1]," +
				"[Hea3aOption2]," +
				"[Hea3aOption3]," +
				"[Hea3aOption4]," +
				"[HeaTotal]," +
				"[Was1]," +
				"[Was1a]," +
				"[Was1b]," +
				"[Was1c]," +
				"[Was1d]," +
				"[Was2]," +
				"[Was2a]," +
				"[Was2aOption1]," +
				"[Was2aOption2]," +
				"[Was3]," +
				"[Was3a]," +
				"[WasTotal]," +
				"[Total]," +
				"[Comments]," +
				"[AssessmentDate]," +
				"[LastUpdatedDate]" +
				") values (" + 
				ecohomesIn.PropertyCode + ", '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.SiteReference) + "' , '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.HouseType) + "' , '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.AgeBand) + "' , " + 
				ecohomesIn.Man1 + ", " + 
				ecohomesIn.Man1a + ", " + 
				ecohomesIn.Man1b + ", " + 
				ecohomesIn.Man1bOption1 + ", " + 
				ecohomesIn.Man1bOption2 + ", " + 
				ecohomesIn.Man2 + ", " + 
				ecohomesIn.Man2a + ", " + 
				ecohomesIn.Man2b + ", " + 
				ecohomesIn.Man3 + ", " + 
				ecohomesIn.Man3a + ", " + 
				ecohomesIn.Man3b + ", " + 
				ecohomesIn.Man4 + ", " + 
				ecohomesIn.Man4a + ", " + 
				ecohomesIn.Man4aOption1a + ", " + 
				ecohomesIn.Man4aOption1b + ", " + 
				ecohomesIn.Man4aOption2 + ", " + 
				ecohomesIn.ManTotal + ", " + 
				ecohomesIn.Ene1 + ", " + 
				ecohomesIn.Ene1a + ", " + 
				ecohomesIn.Ene1aOption1 + ", " + 
				ecohomesIn.Ene1aOption2 + ", " + 
				ecohomesIn.Ene1b + ", " + 
				ecohomesIn.Ene1bOption1 + ", " + 
				ecohomesIn.Ene1bOption2 + ", " + 
				ecohomesIn.Ene1bOption3 + ", " + 
				ecohomesIn.Ene1c + ", " + 
				ecohomesIn.Ene1d + ", " + 
				ecohomesIn.Ene1e + ", " + 
				ecohomesIn.Ene1eOption1 + ", " + 
				ecohomesIn.Ene1eOption2 + ", " + 
				ecohomesIn.Ene1eOption3 + ", " + 
				ecohomesIn.Ene1f + ", " + 
				ecohomesIn.Ene2 + ", " + 
				ecohomesIn.Ene2a + ", " + 
				ecohomesIn.Ene2b + ", " + 
				ecohomesIn.Ene2c + ", " + 
				ecohomesIn.Ene2d + ", " + 
				ecohomesIn.Ene3 + ", " + 
				ecohomesIn.Ene3a + ", " + 
				ecohomesIn.Ene3aOption1 + ", " + 
				ecohomesIn.Ene3aOption2 + ", " + 
				ecohomesIn.Ene3b + ", " + 
				ecohomesIn.Ene4 + ", " + 
				ecohomesIn.Ene4CurrentRdSapValue + ", " + 
				ecohomesIn.Ene4TypicalSapValue + ", " + 
				ecohomesIn.Ene4a + ", " + 
				ecohomesIn.Ene4aOption1 + ", " + 
				ecohomesIn.Ene4aOption2 + ", " + 
				ecohomesIn.Ene5 + ", " + 
				ecohomesIn.Ene5a + ", " + 
				ecohomesIn.Ene6 + ", " + 
				ecohomesIn.Ene6a + ", " + 
				ecohomesIn.Ene6b + ", " + 
				ecohomesIn.EneTotal + ", " + 
				SqlHelpers.ConvertBooleanToBit(ecohomesIn.Tra1IsRural) + ", " + 
				ecohomesIn.Tra1 + ", " + 
				ecohomesIn.Tra1UrbanOption1 + ", " + 
				ecohomesIn.Tra1UrbanOption2 + ", " + 
				ecohomesIn.Tra1RuralOption1 + ", " + 
				ecohomesIn.Tra1RuralOption2 + ", " + 
				ecohomesIn.Tra1RuralOption3 + ", " + 
				ecohomesIn.Tra1RuralOption4 + ", " + 
				ecohomesIn.TraTotal + ", " + 
				ecohomesIn.Pol1 + ", " + 
				ecohomesIn.Pol1a + ", " + 
				ecohomesIn.Pol1aOption1 + ", " + 
				ecohomesIn.Pol1aOption2 + ", " + 
				ecohomesIn.PolTotal + ", " + 
				ecohomesIn.Wat1 + ", " + 
				ecohomesIn.Wat1a + ", " + 
				ecohomesIn.Wat1b + ", " + 
				ecohomesIn.Wat1c + ", " + 
				ecohomesIn.Wat1cOption1 + ", " + 
				ecohomesIn.Wat1cOption2 + ", " + 
				ecohomesIn.Wat1cOption3 + ", " + 
				ecohomesIn.Wat1d + ", " + 
				ecohomesIn.Wat1e + ", " + 
				ecohomesIn.Wat1f + ", " + 
				ecohomesIn.Wat1g + ", " + 
				ecohomesIn.Wat1h + ", " + 
				ecohomesIn.Wat1i + ", " + 
				ecohomesIn.Wat2 + ", " + 
				ecohomesIn.Wat2a + ", " + 
				ecohomesIn.WatTotal + ", " + 
				ecohomesIn.Hea1 + ", " + 
				ecohomesIn.Hea1a + ", " + 
				ecohomesIn.Hea2 + ", " + 
				ecohomesIn.Hea2a + ", " + 
				ecohomesIn.Hea3 + ", " + 
				ecohomesIn.Hea3a + ", " + 
				ecohomesIn.Hea3aOption1 + ", " + 
				ecohomesIn.Hea3aOption2 + ", " + 
				ecohomesIn.Hea3aOption3 + ", " + 
				ecohomesIn.Hea3aOption4 + ", " + 
				ecohomesIn.HeaTotal + ", " + 
				ecohomesIn.Was1 + ", " + 
				ecohomesIn.Was1a + ", " + 
				ecohomesIn.Was1b + ", " + 
				ecohomesIn.Was1c + ", " + 
				ecohomesIn.Was1d + ", " + 
				ecohomesIn.Was2 + ", " + 
				ecohomesIn.Was2a + ", " + 
				ecohomesIn.Was2aOption1 + ", " + 
				ecohomesIn.Was2aOption2 + ", " + 
				ecohomesIn.Was3 + ", " + 
				ecohomesIn.Was3a + ", " + 
				ecohomesIn.WasTotal + ", " + 
				ecohomesIn.Total + ", '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.Comments) + "' , " + 
				SqlHelpers.ConvertDateSqlString(ecohomesIn.AssessmentDate) + ", " + 
				SqlHelpers.ConvertDateSqlString(ecohomesIn.LastUpdatedDate) + 
				")";

			// Only the execution is inside the try. The string building above runs before it, so
			// an exception thrown while building the text is not wrapped.
			try
			{
				
				// Nothing here checks for an existing row with the same PropertyCode before
				// inserting. Whether a second row for that code is accepted depends on the table.
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				// Same wrapping as in the select, with the insert text attached so the failing
				// values can be seen.
				throw new Lifespan.Common.DataAccessException(sql, ex);		
			}
		}
        
		/// <summary>
		/// Copies the object into the archive table. It uses the same columns as CreateEcohomes
		/// plus ArchiveDate, which comes last in both lists. There is only a server-taking
		/// overload, so the caller supplies the server. The live row is not read, changed or
		/// deleted here, so archiving and then updating or deleting are separate calls whose order
		/// the caller controls.
		/// </summary>
		public void CreateEcohomesArchive(Lifespan.Transfer_Objects.Ecohomes ecohomesIn, System.DateTime ArchiveDate, Lifespan.Common.SQLServer server)
		{
			// The value list matches CreateEcohomes up to LastUpdatedDate and then adds
			// ArchiveDate. ArchiveDate is a non-nullable DateTime, so it always has a value,
			// unlike AssessmentDate and LastUpdatedDate.
			string sql = 
				"insert into [Surveys - Ecohomes - Archive] (" +
				"[PropertyCode]," +
				"[SiteReference]," +
				"[HouseType]," +
				"[AgeBand]," +
				"[Man1]," +
				"[Man1a]," +
				"[Man1b]," +
				"[Man1bOption1]," +
				"[Man1bOption2]," +
				"[Man2]," +
				"[Man2a]," +
				"[Man2b]," +
				"[Man3]," +
				"[Man3a]," +
				"[Man3b]," +
				"[Man4]," +
				"[Man4a]," +
				"[Man4aOption1a]," +
				"[Man4aOption1b]," +
				"[Man4aOption2]," +
				"[ManTotal]," +
				"[Ene1]," +
				"[Ene1a]," +
				"[Ene1aOption1]," +
				"[Ene1aOption2]," +
				"[Ene1b]," +
				"[Ene1bOption1]," +
				"[Ene1bOption2]," +
				"[Ene1bOption3]," +
				"[Ene1c]," +
				"[Ene1d]," +
				"[Ene1e]," +
				"[Ene1eOption1]," +
				"[Ene1eOption2]," +
				"[Ene1eOption3]," +
				"[Ene1f]," +
				"[Ene2]," +
				"[Ene2a]," +
				"[Ene2b]," +
				"[Ene2c]," +
				"[Ene2d]," +
				"[Ene3]," +
				"[Ene3a]," +
				"[Ene3aOption1]," +
				"[Ene3aOption2]," +
				"[Ene3b]," +
				"[Ene4]," +
				"[Ene4CurrentRdSapValue]," +
				"[Ene4TypicalSapValue]," +
				"[Ene4a]," +
				"[Ene4aOption1]," +
				"[Ene4aOption2]," +
				"[Ene5]," +
				"[Ene5a]," +
				"[Ene6]," +
				"[Ene6a]," +
				"[Ene6b]," +
				"[EneTotal]," +
				"[Tra1IsRural]," +
				"[Tra1]," +
				"[Tra1UrbanOption1]," +
				"[Tra1UrbanOption2]," +
				"[Tra1RuralOption1]," +
				"[Tra1RuralOption2]," +
				"[Tra1RuralOption3]," +
				"[Tra1RuralOption4]," +
				"[TraTotal]," +
				"[Pol1]," +
				"[Pol1a]," +
				"[Pol1aOption1]," +
				"[Pol1aOption2]," +
				"[PolTotal]," +
				"[Wat1]," +
				"[Wat1a]," +
				"[Wat1b]," +
				"[Wat1c]," +
				"[Wat1cOption1]," +
				"[Wat1cOption2]," +
				"[Wat1cOption3]," +
				"[Wat1d]," +
				"[Wat1e]," +
				"[Wat1f]," +
				"[Wat1g]," +
				"[Wat1h]," +
				"[Wat1i]," +
				"[Wat2]," +
				"[Wat2a]," +
				"[WatTotal]," +
				"[Hea1]," +
				"[Hea1a]," +
				"[Hea2]," +
				"[Hea2a]," +
				"[Hea3]," +
				"[Hea3a]," +
				"[Hea3aOption1]," +
				"[Hea3aOption2]," +
				"[Hea3aOption3]," +
				"[Hea3aOption4]," +
				"[HeaTotal]," +
				"[Was1]," +
				"[Was1a]," +
				"[Was1b]," +
				"[Was1c]," +
				"[Was1d]," +
				"[Was2]," +
				"[Was2a]," +
				"[Was2aOption1]," +
				"[Was2aOption2]," +
				"[Was3]," +
				"[Was3a]," +
				"[WasTotal]," +
				"[Total]," +
				"[Comments]," +
				"[AssessmentDate]," +
				"[LastUpdatedDate]," +
				"[ArchiveDate]" +
				") values (" + 
				ecohomesIn.PropertyCode + ", '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.SiteReference) + "' , '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.HouseType) + "' , '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.AgeBand) + "' , " + 
				ecohomesIn.Man1 + ", " + 
				ecohomesIn.Man1a + ", " + 
				ecohomesIn.Man1b + ", " + 
				ecohomesIn.Man1bOption1 + ", " + 
				ecohomesIn.Man1bOption2 + ", " + 
				ecohomesIn.Man2 + ", " + 
				ecohomesIn.Man2a + ", " + 
				ecohomesIn.Man2b + ", " + 
				ecohomesIn.Man3 + ", " + 
				ecohomesIn.Man3a + ", " + 
				ecohomesIn.Man3b + ", " + 
				ecohomesIn.Man4 + ", " + 
				ecohomesIn.Man4a + ", " + 
				ecohomesIn.Man4aOption1a + ", " + 
				ecohomesIn.Man4aOption1b + ", " + 
				ecohomesIn.Man4aOption2 + ", " + 
				ecohomesIn.ManTotal + ", " + 
				ecohomesIn.Ene1 + ", " + 
				ecohomesIn.Ene1a + ", " + 
				ecohomesIn.Ene1aOption1 + ", " + 
				ecohomesIn.Ene1aOption2 + ", " + 
				ecohomesIn.Ene1b + ", " + 
				ecohomesIn.Ene1bOption1 + ", " + 
				ecohomesIn.Ene1bOption2 + ", " + 
				ecohomesIn.Ene1bOption3 + ", " + 
				ecohomesIn.Ene1c + ", " + 
				ecohomesIn.Ene1d + ", " + 
				ecohomesIn.Ene1e + ", " + 
				ecohomesIn.Ene1eOption1 + ", " + 
				ecohomesIn.Ene1eOption2 + ", " + 
				ecohomesIn.Ene1eOption3 + ", " + 
				ecohomesIn.Ene1f + ", " + 
				ecohomesIn.Ene2 + ", " + 
				ecohomesIn.Ene2a + ", " + 
				ecohomesIn.Ene2b + ", " + 
				ecohomesIn.Ene2c + ", " + 
				ecohomesIn.Ene2d + ", " + 
				ecohomesIn.Ene3 + ", " + 
				ecohomesIn.Ene3a + ", " + 
				ecohomesIn.Ene3aOption1 + ", " + 
				ecohomesIn.Ene3aOption2 + ", " + 
				ecohomesIn.Ene3b + ", " + 
				ecohomesIn.Ene4 + ", " + 
				ecohomesIn.Ene4CurrentRdSapValue + ", " + 
				ecohomesIn.Ene4TypicalSapValue + ", " + 
				ecohomesIn.Ene4a + ", " + 
				ecohomesIn.Ene4aOption1 + ", " + 
				ecohomesIn.Ene4aOption2 + ", " + 
				ecohomesIn.Ene5 + ", " + 
				ecohomesIn.Ene5a + ", " + 
				ecohomesIn.Ene6 + ", " + 
				ecohomesIn.Ene6a + ", " + 
				ecohomesIn.Ene6b + ", " + 
				ecohomesIn.EneTotal + ", " + 
				SqlHelpers.ConvertBooleanToBit(ecohomesIn.Tra1IsRural) + ", " + 
				ecohomesIn.Tra1 + ", " + 
				ecohomesIn.Tra1UrbanOption1 + ", " + 
				ecohomesIn.Tra1UrbanOption2 + ", " + 
				ecohomesIn.Tra1RuralOption1 + ", " + 
				ecohomesIn.Tra1RuralOption2 + ", " + 
				ecohomesIn.Tra1RuralOption3 + ", " + 
				ecohomesIn.Tra1RuralOption4 + ", " + 
				ecohomesIn.TraTotal + ", " + 
				ecohomesIn.Pol1 + ", " + 
				ecohomesIn.Pol1a + ", " + 
				ecohomesIn.Pol1aOption1 + ", " + 
				ecohomesIn.Pol1aOption2 + ", " + 
				ecohomesIn.PolTotal + ", " + 
				ecohomesIn.Wat1 + ", " + 
				ecohomesIn.Wat1a + ", " + 
				ecohomesIn.Wat1b + ", " + 
				ecohomesIn.Wat1c + ", " + 
				ecohomesIn.Wat1cOption1 + ", " + 
				ecohomesIn.Wat1cOption2 + ", " + 
				ecohomesIn.Wat1cOption3 + ", " + 
				ecohomesIn.Wat1d + ", " + 
				ecohomesIn.Wat1e + ", " + 
				ecohomesIn.Wat1f + ", " + 
				ecohomesIn.Wat1g + ", " + 
				ecohomesIn.Wat1h + ", " + 
				ecohomesIn.Wat1i + ", " + 
				ecohomesIn.Wat2 + ", " + 
				ecohomesIn.Wat2a + ", " + 
				ecohomesIn.WatTotal + ", " + 
				ecohomesIn.Hea1 + ", " + 
				ecohomesIn.Hea1a + ", " + 
				ecohomesIn.Hea2 + ", " + 
				ecohomesIn.Hea2a + ", " + 
				ecohomesIn.Hea3 + ", " + 
				ecohomesIn.Hea3a + ", " + 
				ecohomesIn.Hea3aOption1 + ", " + 
				ecohomesIn.Hea3aOption2 + ", " + 
				ecohomesIn.Hea3aOption3 + ", " + 
				ecohomesIn.Hea3aOption4 + ", " + 
				ecohomesIn.HeaTotal + ", " + 
				ecohomesIn.Was1 + ", " + 
				ecohomesIn.Was1a + ", " + 
				ecohomesIn.Was1b + ", " + 
				ecohomesIn.Was1c + ", " + 
				ecohomesIn.Was1d + ", " + 
				ecohomesIn.Was2 + ", " + 
				ecohomesIn.Was2a + ", " + 
				ecohomesIn.Was2aOption1 + ", " + 
				ecohomesIn.Was2aOption2 + ", " + 
				ecohomesIn.Was3 + ", " + 
				ecohomesIn.Was3a + ", " + 
				ecohomesIn.WasTotal + ", " + 
				ecohomesIn.Total + ", '" + 
				SqlHelpers.SafeSqlLiteral(ecohomesIn.Comments) + "' , " + 
				SqlHelpers.ConvertDateSqlString(ecohomesIn.AssessmentDate) + ", " + 
				SqlHelpers.ConvertDateSqlString(ecohomesIn.LastUpdatedDate) + ", " + 
				SqlHelpers.ConvertDateSqlString(ArchiveDate) + ")"; //ARCHIVE DATE

			// As in CreateEcohomes, only the Execute call is inside the try.
			try
			{
				
				// Runs the archive insert on the caller's server; no result is returned or
				// checked.
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				// Failures carry the archive SQL text, which makes them distinguishable from a
				// failure of the live-table insert.
				throw new Lifespan.Common.DataAccessException(sql, ex);		
			}
		}
        
		/// <summary>
		/// Overwrites every listed column of the rows whose PropertyCode equals the object's
		/// PropertyCode. Any field left at its default in the object therefore replaces the stored
		/// value too. EcohomesCode is not in the set list and keeps its stored value.
		/// </summary>
		public void UpdateEcohomes(Lifespan.Transfer_Objects.Ecohomes ecohomesIn, Lifespan.Common.SQLServer server)
		{
			// PropertyCode is both set and used in the where clause, with the same value, so this
			// statement cannot move a record to another property code. With PropertyCode 42, the
			// text ends "where [PropertyCode] = 42;".
			string sql = 
				"update [Surveys - Ecohomes] set " +
				"[PropertyCode] = " + ecohomesIn.PropertyCode + ", " +
				"[SiteReference] = '" + SqlHelpers.SafeSqlLiteral(ecohomesIn.SiteReference) + "' , " +
				"[HouseType] = '" + SqlHelpers.SafeSqlLiteral(ecohomesIn.HouseType) + "' , " +
				"[AgeBand] = '" + SqlHelpers.SafeSqlLiteral(ecohomesIn.AgeBand) + "' , " +
				"[Man1] = " + ecohomesIn.Man1 + ", " +
				"[Man1a] = " + ecohomesIn.Man1a + ", " +
				"[Man1b] = " + ecohomesIn.Man1b + ", " +
				"[Man1bOption1] = " + ecohomesIn.Man1bOption1 + ", " +
				"[Man1bOption2] = " + ecohomesIn.Man1bOption2 + ", " +
				"[Man2] = " + ecohomesIn.Man2 + ", " +
				"[Man2a] = " + ecohomesIn.Man2a + ", " +
				"[Man2b] = " + ecohomesIn.Man2b + ", " +
				"[Man3] = " + ecohomesIn.Man3 + ", " +
				"[Man3a] = " + ecohomesIn.Man3a + ", " +
				"[Man3b] = " + ecohomesIn.Man3b + ", " +
				"[Man4] = " + ecohomesIn.Man4 + ", " +
				"[Man4a] = " + ecohomesIn.Man4a + ", " +
				"[Man4aOption1a] = " + ecohomesIn.Man4aOption1a + ", " +
				"[Man4aOption1b] = " + ecohomesIn.Man4aOption1b + ", " +
				"[Man4aOption2] = " + ecohomesIn.Man4aOption2 + ", " +
				"[ManTotal] = " + ecohomesIn.ManTotal + ", " +
				"[Ene1] = " + ecohomesIn.Ene1 + ", " +
				"[Ene1a] = " + ecohomesIn.Ene1a + ", " +
				"[Ene1aOption1] = " + ecohomesIn.Ene1aOption1 + ", " +
				"[Ene1aOption2] = " + ecohomesIn.Ene1aOption2 + ", " +
				"[Ene1b] = " + ecohomesIn.Ene1b + ", " +
				"[Ene1bOption1] = " + ecohomesIn.Ene1bOption1 + ", " +
				"[Ene1bOption2] = " + ecohomesIn.Ene1bOption2 + ", " +
				"[Ene1bOption3] = " + ecohomesIn.Ene1bOption3 + ", " +
				"[Ene1c] = " + ecohomesIn.Ene1c + ", " +
				"[Ene1d] = " + ecohomesIn.Ene1d + ", " +
				"[Ene1e] = " + ecohomesIn.Ene1e + ", " +
				"[Ene1eOption1] = " + ecohomesIn.Ene1eOption1 + ", " +
				"[Ene1eOption2] = " + ecohomesIn.Ene1eOption2 + ", " +
				"[Ene1eOption3] = " + ecohomesIn.Ene1eOption3 + ", " +
				"[Ene1f] = " + ecohomesIn.Ene1f + ", " +
				"[Ene2] = " + ecohomesIn.Ene2 + ", " +
				"[Ene2a] = " + ecohomesIn.Ene2a + ", " +
				"[Ene2b] = " + ecohomesIn.Ene2b + ", " +
				"[Ene2c] = " + ecohomesIn.Ene2c + ", " +
				"[Ene2d] = " + ecohomesIn.Ene2d + ", " +
				"[Ene3] = " + ecohomesIn.Ene3 + ", " +
				"[Ene3a] = " + ecohomesIn.Ene3a + ", " +
				"[Ene3aOption1] = " + ecohomesIn.Ene3aOption1 + ", " +
				"[Ene3aOption2] = " + ecohomesIn.Ene3aOption2 + ", " +
				"[Ene3b] = " + ecohomesIn.Ene3b + ", " +
				"[Ene4] = " + ecohomesIn.Ene4 + ", " +
				"[Ene4CurrentRdSapValue] = " + ecohomesIn.Ene4CurrentRdSapValue + ", " +
				"[Ene4TypicalSapValue] = " + ecohomesIn.Ene4TypicalSapValue + ", " +
				"[Ene4a] = " + ecohomesIn.Ene4a + ", " +
				"[Ene4aOption1] = " + ecohomesIn.Ene4aOption1 + ", " +
				"[Ene4aOption2] = " + ecohomesIn.Ene4aOption2 + ", " +
				"[Ene5] = " + ecohomesIn.Ene5 + ", " +
				"[Ene5a] = " + ecohomesIn.Ene5a + ", " +
				"[Ene6] = " + ecohomesIn.Ene6 + ", " +
				"[Ene6a] = " + ecohomesIn.Ene6a + ", " +
				"[Ene6b] = " + ecohomesIn.Ene6b + ", " +
				"[EneTotal] = " + ecohomesIn.EneTotal + ", " +
				"[Tra1IsRural] = " + SqlHelpers.ConvertBooleanToBit(ecohomesIn.Tra1IsRural) + ", " +
				"[Tra1] = " + ecohomesIn.Tra1 + ", " +
				"[Tra1UrbanOption1] = " + ecohomesIn.Tra1UrbanOption1 + ", " +
				"[Tra1UrbanOption2] = " + ecohomesIn.Tra1UrbanOption2 + ", " +
				"[Tra1RuralOption1] = " + ecohomesIn.Tra1RuralOption1 + ", " +
				"[Tra1RuralOption2] = " + ecohomesIn.Tra1RuralOption2 + ", " +
				"[Tra1RuralOption3] = " + ecohomesIn.Tra1RuralOption3 + ", " +
				"[Tra1RuralOption4] = " + ecohomesIn.Tra1RuralOption4 + ", " +
				"[TraTotal] = " + ecohomesIn.TraTotal + ", " +
				"[Pol1] = " + ecohomesIn.Pol1 + ", " +
				"[Pol1a] = " + ecohomesIn.Pol1a + ", " +
				"[Pol1aOption1] = " + ecohomesIn.Pol1aOption1 + ", " +
				"[Pol1aOption2] = " + ecohomesIn.Pol1aOption2 + ", " +
				"[PolTotal] = " + ecohomesIn.PolTotal + ", " +
				"[Wat1] = " + ecohomesIn.Wat1 + ", " +
				"[Wat1a] = " + ecohomesIn.Wat1a + ", " +
				"[Wat1b] = " + ecohomesIn.Wat1b + ", " +
				"[Wat1c] = " + ecohomesIn.Wat1c + ", " +
				"[Wat1cOption1] = " + ecohomesIn.Wat1cOption1 + ", " +
				"[Wat1cOption2] = " + ecohomesIn.Wat1cOption2 + ", " +
				"[Wat1cOption3] = " + ecohomesIn.Wat1cOption3 + ", " +
				"[Wat1d] = " + ecohomesIn.Wat1d + ", " +
				"[Wat1e] = " + ecohomesIn.Wat1e + ", " +
				"[Wat1f] = " + ecohomesIn.Wat1f + ", " +
				"[Wat1g] = " + ecohomesIn.Wat1g + ", " +
				"[Wat1h] = " + ecohomesIn.Wat1h + ", " +
				"[Wat1i] = " + ecohomesIn.Wat1i + ", " +
				"[Wat2] = " + ecohomesIn.Wat2 + ", " +
				"[Wat2a] = " + ecohomesIn.Wat2a + ", " +
				"[WatTotal] = " + ecohomesIn.WatTotal + ", " +
				"[Hea1] = " + ecohomesIn.Hea1 + ", " +
				"[Hea1a] = " + ecohomesIn.Hea1a + ", " +
				"[Hea2] = " + ecohomesIn.Hea2 + ", " +
				"[Hea2a] = " + ecohomesIn.Hea2a + ", " +
				"[Hea3] = " + ecohomesIn.Hea3 + ", " +
				"[Hea3a] = " + ecohomesIn.Hea3a + ", " +
				"[Hea3aOption1] = " + ecohomesIn.Hea3aOption1 + ", " +
				"[Hea3aOption2] = " + ecohomesIn.Hea3aOption2 + ", " +
				"[Hea3aOption3] = " + ecohomesIn.Hea3aOption3 + ", " +
				"[Hea3aOption4] = " + ecohomesIn.Hea3aOption4 + ", " +
				"[HeaTotal] = " + ecohomesIn.HeaTotal + ", " +
				"[Was1] = " + ecohomesIn.Was1 + ", " +
				"[Was1a] = " + ecohomesIn.Was1a + ", " +
				"[Was1b] = " + ecohomesIn.Was1b + ", " +
				"[Was1c] = " + ecohomesIn.Was1c + ", " +
				"[Was1d] = " + ecohomesIn.Was1d + ", " +
				"[Was2] = " + ecohomesIn.Was2 + ", " +
				"[Was2a] = " + ecohomesIn.Was2a + ", " +
				"[Was2aOption1] = " + ecohomesIn.Was2aOption1 + ", " +
				"[Was2aOption2] = " + ecohomesIn.Was2aOption2 + ", " +
				"[Was3] = " + ecohomesIn.Was3 + ", " +
				"[Was3a] = " + ecohomesIn.Was3a + ", " +
				"[WasTotal] = " + ecohomesIn.WasTotal + ", " +
				"[Total] = " + ecohomesIn.Total + ", " +
				"[Comments] = '" + SqlHelpers.SafeSqlLiteral(ecohomesIn.Comments) + "' , " +
				"[AssessmentDate] = " + SqlHelpers.ConvertDateSqlString(ecohomesIn.AssessmentDate) + ", " +
				"[LastUpdatedDate] = " + SqlHelpers.ConvertDateSqlString(ecohomesIn.LastUpdatedDate) +
				" where [PropertyCode] = " + ecohomesIn.PropertyCode + ";";

			// The try wraps only execution, as in the insert methods.
			try
			{
				
				// If no row has this PropertyCode, the update matches nothing; nothing in this
				// method reports that case or falls back to an insert.
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				// The wrapped exception holds the full update text, including every value that was
				// sent.
				throw new Lifespan.Common.DataAccessException(sql, ex);		
			}
		}
        
						
		/// <summary>
		/// Deletes every row in the live table whose PropertyCode matches; the archive table is
		/// left alone. A caller that wants a copy reads the record with SelectEcohomes and passes
		/// it to CreateEcohomesArchive first.
		/// </summary>
		public void DeleteEcohomes(int PropertyCode, Lifespan.Common.SQLServer server)
		{
 			// PropertyCode is an int, so only its decimal digits and a possible minus sign reach
 			// the SQL; for example, 42 gives "delete from [Surveys - Ecohomes] where
 			// [PropertyCode] = 42;".
 			string sql = "delete from [Surveys - Ecohomes] where [PropertyCode] = " + PropertyCode + ";";
 			// The statement is built before the try, so the exception handler can always include
 			// the SQL text.
 			try
			{
				// Deleting a PropertyCode that has no row is not an SQL error. The method then
				// finishes without any sign that nothing was removed.
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				// Failures are rethrown with the delete text, in the same way as in the other
				// write methods.
				throw new Lifespan.Common.DataAccessException(sql, ex);		
			}
		}
	}
}

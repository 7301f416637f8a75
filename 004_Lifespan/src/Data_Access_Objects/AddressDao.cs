/*
 * Reads and writes property address records in the [Surveys - Properties] table, the location
 * category lookup tables, and per-user flag lists kept in [Property Details - Selected Properties
 * - List]. Every statement is built as a SQL string, with text values passed through
 * SqlHelpers.SafeSqlLiteral and booleans and dates turned into literals by SqlHelpers. The string
 * is then run on a SQLServer object. Most operations come in pairs: an overload without a
 * SQLServer gets one from Utilities.CreateSqlServer and delegates to the overload that takes a
 * server, so callers can run several calls on one server object. Rows are mapped to Address or
 * LocationCategory objects field by field through ConvertAdapter. Failures are either wrapped in
 * DataAccessException with the SQL text, wrapped in a plain Exception with a message, or rethrown
 * as they are, depending on the method.
 */
using System;
using Lifespan.Core;
using System.Collections;
using System.Data;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Summary description for AddressDao.
	/// </summary>
	internal class AddressDao
	{
		/// <summary>
		/// Holds no state: every method works only through the SQLServer it is given or creates, so
		/// one instance can be shared freely.
		/// </summary>
		public AddressDao()
		{
		}

		#region Flagged Properties
		/// <summary>
		/// Removes every row of the address-list flag set for the current SQL user, leaving the
		/// other two flag sets untouched. All flag rows share one table and are told apart by the
		/// [Username] value, which is the SQL user name with a suffix appended. For example, user
		/// "u1" has the key "u1AddressList" here, "u1Resurvey" for resurvey flags and
		/// "u1SurveyTemplate" for template flags.
		/// </summary>
		public void ClearAddressListFlag(SQLServer server)
		{
			string sqlCommand;

			// The command is built before the try block so that the catch can hand the exact SQL
			// text to DataAccessException for diagnosis.
			sqlCommand="delete from " +
						"[Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList'";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Sets or clears the address-list flag of one property for the current SQL user. True adds
		/// a row keyed by user name plus "AddressList" and the PropertyCode. False deletes that
		/// row. Calling it twice with the same arguments leaves the table as after one call.
		/// </summary>
		public void UpdateAddressListFlag(bool flagvalue, int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			try
			{
				// The true branch uses IF NOT EXISTS before the insert, so flagging a property
				// that is already flagged adds no duplicate row. The false branch is a plain
				// delete, which affects zero rows if the flag was never set.
				if(flagvalue == true)
				{
					// PropertyCode is written as a quoted string literal ('123') and compared
					// against [PropertyCode], so the database performs the conversion for the
					// comparison and the insert.
					sqlCommand =	"IF NOT EXISTS (select [UserName] from [Property Details - Selected Properties - List] " +
									"where [UserName]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList' " +
									"AND [PropertyCode]='" + PropertyCode + "') " +
									"BEGIN " +
									"insert into [Property Details - Selected Properties - List] " +
									"([UserName],[PropertyCode]) " +
									"VALUES" +
									"('" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList','" + PropertyCode + "') " +
									"END";
				}
				else
				{
					sqlCommand =	"delete from " +
									"[Property Details - Selected Properties - List] " +
									"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList' " +
									"AND [PropertyCode]='" + PropertyCode + "'";
				}

				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				// Here the command is assigned inside the try, so the catch cannot pass it on.
				// Failures therefore surface as a plain Exception with a fixed message, with the
				// original error as the inner exception.
				throw new Exception("Unable to update AddressList.", exception);
			}
		}

		/// <summary>
		/// Removes the current SQL user's whole resurvey flag set, keyed by the user name with
		/// "Resurvey" appended. It works the same way as ClearAddressListFlag on the same table.
		/// </summary>
		public void ClearResurveyListFlag(SQLServer server)
		{
			string sqlCommand;

			sqlCommand="delete from " +
						"[Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey'";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Same pattern as UpdateAddressListFlag, but for the "Resurvey" key. True inserts the flag
		/// row only when it is absent, and false deletes it. Errors surface as a plain Exception
		/// saying the ResurveyList could not be updated.
		/// </summary>
		public void UpdateResurveyListFlag(bool flagvalue, int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			try
			{
				// The existence test and the insert run as one batch in a single Execute call, so
				// the check and the insert are sent together rather than as two round trips.
				if(flagvalue == true)
				{
					sqlCommand =	"IF NOT EXISTS (select [UserName] from [Property Details - Selected Properties - List] " +
									"where [UserName]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey' " +
									"AND [PropertyCode]='" + PropertyCode + "') " +
									"BEGIN " +
									"insert into [Property Details - Selected Properties - List] " +
									"([UserName],[PropertyCode]) " +
									"VALUES" +
									"('" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey','" + PropertyCode + "') " +
									"END";
				}
				else
				{
					sqlCommand =	"delete from " +
									"[Property Details - Selected Properties - List] " +
									"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey' " +
									"AND [PropertyCode]='" + PropertyCode + "'";
				}

				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				// The message names the list, so a caller can tell which of the three flag updates
				// failed. The SQL text is not included.
				throw new Exception("Unable to update ResurveyList.", exception);
			}
		}

		/// <summary>
		/// Clears the current SQL user's survey-template flag set, keyed by the user name with
		/// "SurveyTemplate" appended, in the shared flag table.
		/// </summary>
		public void ClearSurveyTemplateListFlag(SQLServer server)
		{
			string sqlCommand;

			sqlCommand="delete from " +
						"[Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate'";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Sets or clears one property's survey-template flag for the current SQL user. It follows
		/// the same insert-if-absent or delete logic as the other two Update…Flag methods.
		/// </summary>
		public void UpdateSurveyTemplateListFlag(bool flagvalue, int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			try
			{
				if(flagvalue == true)
				{
					sqlCommand =	"IF NOT EXISTS (select [UserName] from [Property Details - Selected Properties - List] " +
									"where [UserName]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate' " +
									"AND [PropertyCode]='" + PropertyCode + "') " +
									"BEGIN " +
									"insert into [Property Details - Selected Properties - List] " +
									"([UserName],[PropertyCode]) " +
									"VALUES" +
									"('" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate','" + PropertyCode + "') " +
									"END";
				}
				else
				{
					sqlCommand =	"delete from " +
									"[Property Details - Selected Properties - List] " +
									"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate' " +
									"AND [PropertyCode]='" + PropertyCode + "'";
				}

				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				// As in the other flag updates, only a fixed message and the inner exception reach
				// the caller.
				throw new Exception("Unable to update SurveyTemplateList.", exception);
			}
		}

	
		/// <summary>
		/// Returns how many properties the current SQL user has flagged in the address list.
		/// count(PropertyCode) counts the rows under the user's "AddressList" key whose
		/// PropertyCode is not null. With no flags the aggregate still yields one row, holding 0.
		/// </summary>
		public int GetAddressListFlaggedCount(SQLServer server)
		{
			string sqlCommand;

			sqlCommand="select " +
						"count(PropertyCode) " +
						"from [Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList'";

			try
			{
				// GetDataRow returns the single aggregate row, and [0] takes its only column
				// before ConvertAdapter turns it into an int.
				return ConvertAdapter.ToInt32(server.GetDataRow(sqlCommand)[0]);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Counts the current SQL user's resurvey-flagged properties, using the same single-row
		/// count query as GetAddressListFlaggedCount but with the "Resurvey" key.
		/// </summary>
		public int GetResurveyFlaggedCount(SQLServer server)
		{
			string sqlCommand;

			sqlCommand="select " +
						"count(PropertyCode) " +
						"from [Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "Resurvey'";

			try
			{
				return ConvertAdapter.ToInt32(server.GetDataRow(sqlCommand)[0]);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Counts the current SQL user's survey-template-flagged properties under the
		/// "SurveyTemplate" key. Failures are wrapped in DataAccessException together with the
		/// query text.
		/// </summary>
		public int GetSurveyTemplateFlaggedCount(SQLServer server)
		{
			string sqlCommand;

			sqlCommand="select " +
						"count(PropertyCode) " +
						"from [Property Details - Selected Properties - List] " +
						"where [Username]='" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate'";

			try
			{
				return ConvertAdapter.ToInt32(server.GetDataRow(sqlCommand)[0]);
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		#endregion

		#region Addresses

		/// <summary>
		/// Convenience overload that runs the count on a server newly obtained from
		/// Utilities.CreateSqlServer.
		/// </summary>
		public int SelectTotalAddressCount()
		{
			return this.SelectTotalAddressCount(Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Counts every row of [Surveys - Properties] with a non-null PropertyCode, with no
		/// per-user filter.
		/// </summary>
		public int SelectTotalAddressCount(SQLServer server)
		{
			string sqlCommand;
			sqlCommand				=   "select count(PropertyCode) " +
										"from [Surveys - Properties]";

			try
			{
				return ConvertAdapter.ToInt32(server.GetDataRow(sqlCommand)[0]);
			}
			catch(Exception exception)
			{
				// Only the inner exception's message text is carried into the new exception,
				// appended after a blank line. The inner exception object itself is not attached.
				throw new System.Exception("Total Address Count was not retrieved successfully:\r\n\r\n" + exception.Message);
			}
		}

        /// <summary>
        /// Proposes a PropertyCode for a new row by reading one more than the current highest code
        /// in [Surveys - Properties].
        /// </summary>
        public int SelectNextAvaliablePropertyCode(SQLServer server)
        {
            string sqlCommand;
            // Gaps are not reused. For example, with existing codes 1, 5 and 9 the result is 10,
            // not 2.
            sqlCommand = "select MAX(PropertyCode) + 1 from [Surveys - Properties]";

            try
            {
                return ConvertAdapter.ToInt32(server.GetDataRow(sqlCommand)[0]);
            }
            catch (Exception exception)
            {
                throw new System.Exception("Max PropertyCode Count was not retrieved successfully:\r\n\r\n" + exception.Message);
            }
        }

		/// <summary>
		/// Returns the [Rent] value of one property as a double, always using a freshly created
		/// server rather than taking one from the caller.
		/// </summary>
		public double SelectRentIncomeForAddress(int PropertyCode)
		{
			string sqlCommand;
			SQLServer server;

			server=Utilities.CreateSqlServer();

			sqlCommand=	"select [Rent] " +
						"from [Surveys - Properties] " + 
						"where [PropertyCode] = " +
						PropertyCode.ToString() + ";";

			try
			{
				return ConvertAdapter.ToDouble(server.GetDataRow(sqlCommand)[0]);
			}
			catch(Exception exception)
			{
				// Any failure is rethrown as a plain Exception whose message names the
				// PropertyCode and appends the inner message after two newlines.
				throw new System.Exception("Rent Income for Address with PropertyCode '" + PropertyCode + "' was not retrieved successfully:" + System.Environment.NewLine + System.Environment.NewLine + exception.Message);
			}
		}

		/// <summary>
		/// Fetches one address by PropertyCode on a new server. It returns null when no row
		/// matches, as the two-argument overload does.
		/// </summary>
		public Address SelectAddress(int PropertyCode)
		{
			return this.SelectAddress(PropertyCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Inserts addressIn using a new server. See the two-argument overload for which columns
		/// are written and for the coordinate reset that follows.
		/// </summary>
		public void CreateAddress(Address addressIn)
		{
			this.CreateAddress(addressIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Overwrites the stored row for addressIn.PropertyCode using a new server.
		/// </summary>
		public void UpdateAddress(Address addressIn)
		{
			this.UpdateAddress(addressIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Deletes a property and its maintenance data using a new server.
		/// </summary>
		public void DeleteAddress(int PropertyCode)
		{
			this.DeleteAddress(PropertyCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Loads every address whose PropertyCode appears in a comma-separated list and returns
		/// them as an ArrayList of Address objects, in whatever order the database returns them. A
		/// code with no matching row simply produces no entry.
		/// </summary>
		public ArrayList SelectAddressesIn(string PropertyCodes, SQLServer server)
		{
			string sqlCommand;

			// ToPropertyCodeList runs while the string is being built, before the try. A
			// non-numeric entry therefore throws its FormatException (or OverflowException)
			// directly, not wrapped in DataAccessException. No name subqueries or GovernmentUPRN
			// are selected, so those Address fields keep the values a new Address starts with.
			sqlCommand =	"select [Address1],[Address2],[AddressList],[ArchetypeCode],[BlockCode]," +
							"[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DataValidationOverride],[Declaration]," +
							"[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[Found],[FoundIn],[LeaseExpiryDate]," +
							"[LeaseProperty],[Marked],[NoAccess],[Postcode],[PropertyCode],[Resurvey],[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName]," +
							"[SurveyTemplate],[SurveyType],[Town],[Updated],[UPRN],[Validated],[TransferedProperty],[TransferedDate],[ExpiredProperty1],[ExpiredDate1],[ExpiredProperty2],[ExpiredDate2],[Rent]," +
                            "[Analysis1Code],[Analysis2Code],[Analysis3Code],[Analysis4Code] " +
							"from [Surveys - Properties] where [PropertyCode] in (" + ToPropertyCodeList(PropertyCodes) + ");";

			try
			{
				// The whole result set is read into one DataTable before mapping, so memory grows
				// with the number of codes requested.
				DataTable addresses=server.GetDataTable(sqlCommand);

				ArrayList result=new ArrayList();
				
				for(int j=0; j<addresses.Rows.Count; j++)
				{
					DataRow row=addresses.Rows[j];

					// Maps the same columns as DataRowToAddress except GovernmentUPRN, which this
					// query does not select.
					Address tempAddress = new Address();
					tempAddress.Address1 = ConvertAdapter.ToString(row["Address1"]);
					tempAddress.Address2 = ConvertAdapter.ToString(row["Address2"]);
					tempAddress.AddressList = ConvertAdapter.ToBoolean(row["AddressList"]);
					tempAddress.ArchetypeCode = ConvertAdapter.ToInt32(row["ArchetypeCode"]);
					tempAddress.BlockCode = ConvertAdapter.ToInt32(row["BlockCode"]);
					tempAddress.ClonedFromUPRN = ConvertAdapter.ToString(row["ClonedFromUPRN"]);
					tempAddress.CloneType = ConvertAdapter.ToString(row["CloneType"]);
					tempAddress.Comments = ConvertAdapter.ToString(row["Comments"]);
					tempAddress.ConsultantName = ConvertAdapter.ToString(row["ConsultantName"]);
					tempAddress.County = ConvertAdapter.ToString(row["County"]);
					tempAddress.DataValidationOverride = ConvertAdapter.ToBoolean(row["DataValidationOverride"]);
					tempAddress.Declaration = ConvertAdapter.ToString(row["Declaration"]);
					tempAddress.DemolishedDate = ConvertAdapter.ToNullableDateTime(row["DemolishedDate"]);
					tempAddress.DemolishedProperty = ConvertAdapter.ToBoolean(row["DemolishedProperty"]);
					tempAddress.DetrArchetypeCode = ConvertAdapter.ToInt32(row["DetrArchetypeCode"]);
					tempAddress.DistrictCode = ConvertAdapter.ToInt32(row["DistrictCode"]);
					tempAddress.EstateCode = ConvertAdapter.ToInt32(row["EstateCode"]);
					tempAddress.Found = ConvertAdapter.ToBoolean(row["Found"]);
					tempAddress.FoundIn = ConvertAdapter.ToString(row["FoundIn"]);
					tempAddress.LeaseExpiryDate = ConvertAdapter.ToNullableDateTime(row["LeaseExpiryDate"]);
					tempAddress.LeaseProperty = ConvertAdapter.ToBoolean(row["LeaseProperty"]);
					tempAddress.Marked = ConvertAdapter.ToBoolean(row["Marked"]);
					tempAddress.NoAccess = ConvertAdapter.ToBoolean(row["NoAccess"]);
					tempAddress.Postcode = ConvertAdapter.ToString(row["Postcode"]);
					tempAddress.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
					tempAddress.Resurvey = ConvertAdapter.ToBoolean(row["Resurvey"]);
					tempAddress.SoldDate = ConvertAdapter.ToNullableDateTime(row["SoldDate"]);
					tempAddress.SoldProperty = ConvertAdapter.ToBoolean(row["SoldProperty"]);
					tempAddress.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
					tempAddress.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
					tempAddress.SurveyTemplate = ConvertAdapter.ToBoolean(row["SurveyTemplate"]);
					tempAddress.SurveyType = ConvertAdapter.ToString(row["SurveyType"]);
					tempAddress.Town = ConvertAdapter.ToString(row["Town"]);
					tempAddress.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
					tempAddress.UPRN = ConvertAdapter.ToString(row["UPRN"]);
					tempAddress.Validated = ConvertAdapter.ToBoolean(row["Validated"]);
					tempAddress.TransferedProperty = ConvertAdapter.ToBoolean(row["TransferedProperty"]);
					tempAddress.TransferedDate = ConvertAdapter.ToNullableDateTime(row["TransferedDate"]);
					tempAddress.ExpiredProperty1 = ConvertAdapter.ToBoolean(row["ExpiredProperty1"]);
					tempAddress.ExpiredDate1 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate1"]);
					tempAddress.ExpiredProperty2 = ConvertAdapter.ToBoolean(row["ExpiredProperty2"]);
					tempAddress.ExpiredDate2 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate2"]);
					tempAddress.Rent = ConvertAdapter.ToDouble(row["Rent"]);
					tempAddress.Analysis1Code = ConvertAdapter.ToInt32(row["Analysis1Code"]);
					tempAddress.Analysis2Code = ConvertAdapter.ToInt32(row["Analysis2Code"]);
					tempAddress.Analysis3Code = ConvertAdapter.ToInt32(row["Analysis3Code"]);
					tempAddress.Analysis4Code = ConvertAdapter.ToInt32(row["Analysis4Code"]);
					
					result.Add(tempAddress);
				}

				return result;
			}
			catch (Exception exception)
			{
				// Any mapping or query failure is wrapped with the SQL text, so the exception
				// shows the exact IN list that was sent.
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// Turns a loose comma-separated list into a clean list of integers for an IN clause. Each
		/// entry is trimmed, one layer of single quotes is removed, empty entries are skipped, and
		/// the rest are parsed and reprinted in invariant culture.
		/// </summary>
		private static string ToPropertyCodeList(string propertyCodes)
		{
			System.Collections.Generic.List<string> codes = new System.Collections.Generic.List<string>();
			// A null input is treated as empty. Splitting an empty string gives one empty entry,
			// which is skipped, so the method returns "".
			foreach (string part in (propertyCodes ?? string.Empty).Split(','))
			{
				// Trimming whitespace, then quotes, then whitespace again handles entries such as
				// " '34' " and "' 34 '". Both become "34".
				string item = part.Trim().Trim('\'').Trim();
				// Skipping empty entries tolerates doubled or trailing commas. For example,
				// "12,,56," yields "12,56".
				if (item.Length == 0)
				{
					continue;
				}
				// NumberStyles.Integer allows surrounding whitespace and a leading sign. Anything
				// else, such as "12a", throws FormatException, and a value beyond the int range
				// throws OverflowException.
				int code = int.Parse(item, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture);
				// Reprinting the parsed number normalises its form. For example, "007" becomes "7"
				// and "+5" becomes "5", so only plain decimal integers reach the SQL.
				codes.Add(code.ToString(System.Globalization.CultureInfo.InvariantCulture));
			}
			// Worked example: the input "12, '34',, 56 " splits into "12", " '34'", "" and " 56 ".
			// These clean to 12, 34, (skipped) and 56, giving "12,34,56".
			return string.Join(",", codes);
		}

		/// <summary>
		/// Builds an Address from a DataRow that someone else has already queried. The row must
		/// contain every column named here, including GovernmentUPRN, or the indexer throws. The
		/// looked-up name fields (DistrictName and so on) are not read.
		/// </summary>
		public Address DataRowToAddress(DataRow myRow)
		{
			Address result = new Address();

			result.Address1 = ConvertAdapter.ToString(myRow["Address1"]);
			result.Address2 = ConvertAdapter.ToString(myRow["Address2"]);
			result.AddressList = ConvertAdapter.ToBoolean(myRow["AddressList"]);
			result.ArchetypeCode = ConvertAdapter.ToInt32(myRow["ArchetypeCode"]);
			result.BlockCode = ConvertAdapter.ToInt32(myRow["BlockCode"]);
			result.ClonedFromUPRN = ConvertAdapter.ToString(myRow["ClonedFromUPRN"]);
			result.CloneType = ConvertAdapter.ToString(myRow["CloneType"]);
			result.Comments = ConvertAdapter.ToString(myRow["Comments"]);
			result.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
			result.County = ConvertAdapter.ToString(myRow["County"]);
			result.DataValidationOverride = ConvertAdapter.ToBoolean(myRow["DataValidationOverride"]);
			result.Declaration = ConvertAdapter.ToString(myRow["Declaration"]);
			result.DemolishedDate = ConvertAdapter.ToNullableDateTime(myRow["DemolishedDate"]);
			result.DemolishedProperty = ConvertAdapter.ToBoolean(myRow["DemolishedProperty"]);
			result.DetrArchetypeCode = ConvertAdapter.ToInt32(myRow["DetrArchetypeCode"]);
			result.DistrictCode = ConvertAdapter.ToInt32(myRow["DistrictCode"]);
			result.EstateCode = ConvertAdapter.ToInt32(myRow["EstateCode"]);
			result.Found = ConvertAdapter.ToBoolean(myRow["Found"]);
			result.FoundIn = ConvertAdapter.ToString(myRow["FoundIn"]);
			result.LeaseExpiryDate = ConvertAdapter.ToNullableDateTime(myRow["LeaseExpiryDate"]);
			result.LeaseProperty = ConvertAdapter.ToBoolean(myRow["LeaseProperty"]);
			result.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
			result.NoAccess = ConvertAdapter.ToBoolean(myRow["NoAccess"]);
			result.Postcode = ConvertAdapter.ToString(myRow["Postcode"]);
			result.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
			result.Resurvey = ConvertAdapter.ToBoolean(myRow["Resurvey"]);
			result.SoldDate = ConvertAdapter.ToNullableDateTime(myRow["SoldDate"]);
			result.SoldProperty = ConvertAdapter.ToBoolean(myRow["SoldProperty"]);
			result.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
			result.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
			result.SurveyTemplate = ConvertAdapter.ToBoolean(myRow["SurveyTemplate"]);
			result.SurveyType = ConvertAdapter.ToString(myRow["SurveyType"]);
			result.Town = ConvertAdapter.ToString(myRow["Town"]);
			result.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
			result.UPRN = ConvertAdapter.ToString(myRow["UPRN"]);
			result.Validated = ConvertAdapter.ToBoolean(myRow["Validated"]);
			result.TransferedProperty = ConvertAdapter.ToBoolean(myRow["TransferedProperty"]);
			result.TransferedDate = ConvertAdapter.ToNullableDateTime(myRow["TransferedDate"]);
			result.ExpiredProperty1 = ConvertAdapter.ToBoolean(myRow["ExpiredProperty1"]);
			result.ExpiredDate1 = ConvertAdapter.ToNullableDateTime(myRow["ExpiredDate1"]);
			result.ExpiredProperty2 = ConvertAdapter.ToBoolean(myRow["ExpiredProperty2"]);
			result.ExpiredDate2 = ConvertAdapter.ToNullableDateTime(myRow["ExpiredDate2"]);
			result.Rent = ConvertAdapter.ToDouble(myRow["Rent"]);
			result.Analysis1Code = ConvertAdapter.ToInt32(myRow["Analysis1Code"]);
			result.Analysis2Code = ConvertAdapter.ToInt32(myRow["Analysis2Code"]);
			result.Analysis3Code = ConvertAdapter.ToInt32(myRow["Analysis3Code"]);
			result.Analysis4Code = ConvertAdapter.ToInt32(myRow["Analysis4Code"]);
            // GovernmentUPRN is the one column this mapper reads that SelectAddressesIn does not
            // select, so its rows cannot be passed here.
            result.GovernmentUPRN = ConvertAdapter.ToString(myRow["GovernmentUPRN"]);

			return result;
		}

		/// <summary>
		/// Loads one full Address by PropertyCode. It returns null when no row matches. Besides the
		/// raw columns, it fills the district, estate, block, archetype and four analysis names
		/// from their lookup tables.
		/// </summary>
		public Address SelectAddress(int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			// Each name comes from a correlated subquery with TOP 1, so a lookup table holding the
			// same code twice still yields a single value. A code with no lookup row yields NULL
			// for that name instead of dropping the property.
			sqlCommand =	"select [Address1],[Address2],[AddressList],[ArchetypeCode],[BlockCode]," +
							"[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DataValidationOverride]," +
							"[Declaration],[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode]," +
							"[Found],[FoundIn],[LeaseExpiryDate],[LeaseProperty],[Marked],[NoAccess],[Postcode],[PropertyCode],[Resurvey]," +
							"[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName],[SurveyTemplate],[SurveyType],[Town],[Updated],"+
							"[UPRN],[Validated],[TransferedProperty],[TransferedDate],[ExpiredProperty1],[ExpiredDate1],[ExpiredProperty2],[ExpiredDate2],[Rent]," +
                            "[Analysis1Code],[Analysis2Code],[Analysis3Code],[Analysis4Code], " +
                            "(SELECT TOP 1 [DistrictName] FROM [Surveys - Districts] WHERE [Surveys - Districts].[DistrictCode]=[Surveys - Properties].[DistrictCode]) As DistrictName, " +
                            "(SELECT TOP 1 [EstateName] FROM [Surveys - Estates] WHERE [Surveys - Estates].[EstateCode]=[Surveys - Properties].[EstateCode]) As EstateName, " +
                            "(SELECT TOP 1 [BlockName] FROM [Surveys - Blocks] WHERE [Surveys - Blocks].[BlockCode]=[Surveys - Properties].[BlockCode]) As BlockName, " +
                            "(SELECT TOP 1 [ArchetypeName] FROM [Surveys - Archetypes] WHERE [Surveys - Archetypes].[ArchetypeCode]=[Surveys - Properties].[ArchetypeCode]) As ArchetypeName, " +
                            "(SELECT TOP 1 [Analysis1Name] FROM [Surveys - Analysis 1] WHERE [Surveys - Analysis 1].[Analysis1Code]=[Surveys - Properties].[Analysis1Code]) As Analysis1Name, " +
                            "(SELECT TOP 1 [Analysis2Name] FROM [Surveys - Analysis 2] WHERE [Surveys - Analysis 2].[Analysis2Code]=[Surveys - Properties].[Analysis2Code]) As Analysis2Name, " +
                            "(SELECT TOP 1 [Analysis3Name] FROM [Surveys - Analysis 3] WHERE [Surveys - Analysis 3].[Analysis3Code]=[Surveys - Properties].[Analysis3Code]) As Analysis3Name, " +
                            "(SELECT TOP 1 [Analysis4Name] FROM [Surveys - Analysis 4] WHERE [Surveys - Analysis 4].[Analysis4Code]=[Surveys - Properties].[Analysis4Code]) As Analysis4Name, [GovernmentUPRN] " +
							"from [Surveys - Properties] where [PropertyCode] = " + PropertyCode + ";";

			try
			{
				// A null row means no property has this code. That case returns null rather than
				// throwing, so callers must test for it.
				DataRow row=server.GetDataRow(sqlCommand);

				if(row==null)
				{
					return null;
				}

				Address result=new Address();
				result.Address1 = ConvertAdapter.ToString(row["Address1"]);
				result.Address2 = ConvertAdapter.ToString(row["Address2"]);
				result.AddressList = ConvertAdapter.ToBoolean(row["AddressList"]);
				result.ArchetypeCode = ConvertAdapter.ToInt32(row["ArchetypeCode"]);
				result.BlockCode = ConvertAdapter.ToInt32(row["BlockCode"]);
				result.ClonedFromUPRN = ConvertAdapter.ToString(row["ClonedFromUPRN"]);
				result.CloneType = ConvertAdapter.ToString(row["CloneType"]);
				result.Comments = ConvertAdapter.ToString(row["Comments"]);
				result.ConsultantName = ConvertAdapter.ToString(row["ConsultantName"]);
				result.County = ConvertAdapter.ToString(row["County"]);
				result.DataValidationOverride = ConvertAdapter.ToBoolean(row["DataValidationOverride"]);
				result.Declaration = ConvertAdapter.ToString(row["Declaration"]);
				result.DemolishedDate = ConvertAdapter.ToNullableDateTime(row["DemolishedDate"]);
				result.DemolishedProperty = ConvertAdapter.ToBoolean(row["DemolishedProperty"]);
				result.DetrArchetypeCode = ConvertAdapter.ToInt32(row["DetrArchetypeCode"]);
				result.DistrictCode = ConvertAdapter.ToInt32(row["DistrictCode"]);
				result.EstateCode = ConvertAdapter.ToInt32(row["EstateCode"]);
				result.Found = ConvertAdapter.ToBoolean(row["Found"]);
				result.FoundIn = ConvertAdapter.ToString(row["FoundIn"]);
				result.LeaseExpiryDate = ConvertAdapter.ToNullableDateTime(row["LeaseExpiryDate"]);
				result.LeaseProperty = ConvertAdapter.ToBoolean(row["LeaseProperty"]);
				result.Marked = ConvertAdapter.ToBoolean(row["Marked"]);
				result.NoAccess = ConvertAdapter.ToBoolean(row["NoAccess"]);
				result.Postcode = ConvertAdapter.ToString(row["Postcode"]);
				result.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
				result.Resurvey = ConvertAdapter.ToBoolean(row["Resurvey"]);
				result.SoldDate = ConvertAdapter.ToNullableDateTime(row["SoldDate"]);
				result.SoldProperty = ConvertAdapter.ToBoolean(row["SoldProperty"]);
				result.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
				result.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
				result.SurveyTemplate = ConvertAdapter.ToBoolean(row["SurveyTemplate"]);
				result.SurveyType = ConvertAdapter.ToString(row["SurveyType"]);
				result.Town = ConvertAdapter.ToString(row["Town"]);
				result.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
				result.UPRN = ConvertAdapter.ToString(row["UPRN"]);
				result.Validated = ConvertAdapter.ToBoolean(row["Validated"]);
				result.TransferedProperty = ConvertAdapter.ToBoolean(row["TransferedProperty"]);
				result.TransferedDate = ConvertAdapter.ToNullableDateTime(row["TransferedDate"]);
				result.ExpiredProperty1 = ConvertAdapter.ToBoolean(row["ExpiredProperty1"]);
				result.ExpiredDate1 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate1"]);
				result.ExpiredProperty2 = ConvertAdapter.ToBoolean(row["ExpiredProperty2"]);
				result.ExpiredDate2 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate2"]);
				result.Rent = ConvertAdapter.ToDouble(row["Rent"]);
				result.Analysis1Code = ConvertAdapter.ToInt32(row["Analysis1Code"]);
				result.Analysis2Code = ConvertAdapter.ToInt32(row["Analysis2Code"]);
				result.Analysis3Code = ConvertAdapter.ToInt32(row["Analysis3Code"]);
                result.Analysis4Code = ConvertAdapter.ToInt32(row["Analysis4Code"]);
                // These name fields exist only because of the subquery aliases in this query. Rows
                // from SelectAddressesIn or DataRowToAddress do not have them.
                result.DistrictName = ConvertAdapter.ToString(row["DistrictName"]);
                result.EstateName = ConvertAdapter.ToString(row["EstateName"]);
                result.BlockName = ConvertAdapter.ToString(row["BlockName"]);
                result.ArchetypeName = ConvertAdapter.ToString(row["ArchetypeName"]);
                result.Analysis1Name = ConvertAdapter.ToString(row["Analysis1Name"]);
                result.Analysis2Name = ConvertAdapter.ToString(row["Analysis2Name"]);
                result.Analysis3Name = ConvertAdapter.ToString(row["Analysis3Name"]);
                result.Analysis4Name = ConvertAdapter.ToString(row["Analysis4Name"]);
                result.GovernmentUPRN = ConvertAdapter.ToString(row["GovernmentUPRN"]);

				return result;
			}
			catch (Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

        /// <summary>
        /// Same lookup as SelectAddress(int, SQLServer) but keyed by UPRN, which is passed through
        /// SafeSqlLiteral and quoted. It returns null when no row has that UPRN.
        /// </summary>
        public Address SelectAddress(string Uprn, SQLServer server)
        {
            string sqlCommand;

            // Apart from the WHERE clause, the column list and subqueries match the PropertyCode
            // overload. A change to one should be mirrored in the other, along with the mapping
            // below.
            sqlCommand = "select [Address1],[Address2],[AddressList],[ArchetypeCode],[BlockCode]," +
                            "[ClonedFromUPRN],[CloneType],[Comments],[ConsultantName],[County],[DataValidationOverride]," +
                            "[Declaration],[DemolishedDate],[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode]," +
                            "[Found],[FoundIn],[LeaseExpiryDate],[LeaseProperty],[Marked],[NoAccess],[Postcode],[PropertyCode],[Resurvey]," +
                            "[SoldDate],[SoldProperty],[SurveyDate],[SurveyorName],[SurveyTemplate],[SurveyType],[Town],[Updated]," +
                            "[UPRN],[Validated],[TransferedProperty],[TransferedDate],[ExpiredProperty1],[ExpiredDate1],[ExpiredProperty2],[ExpiredDate2],[Rent]," +
                            "[Analysis1Code],[Analysis2Code],[Analysis3Code],[Analysis4Code], " +
                            "(SELECT TOP 1 [DistrictName] FROM [Surveys - Districts] WHERE [Surveys - Districts].[DistrictCode]=[Surveys - Properties].[DistrictCode]) As DistrictName, " +
                            "(SELECT TOP 1 [EstateName] FROM [Surveys - Estates] WHERE [Surveys - Estates].[EstateCode]=[Surveys - Properties].[EstateCode]) As EstateName, " +
                            "(SELECT TOP 1 [BlockName] FROM [Surveys - Blocks] WHERE [Surveys - Blocks].[BlockCode]=[Surveys - Properties].[BlockCode]) As BlockName, " +
                            "(SELECT TOP 1 [ArchetypeName] FROM [Surveys - Archetypes] WHERE [Surveys - Archetypes].[ArchetypeCode]=[Surveys - Properties].[ArchetypeCode]) As ArchetypeName, " +
                            "(SELECT TOP 1 [Analysis1Name] FROM [Surveys - Analysis 1] WHERE [Surveys - Analysis 1].[Analysis1Code]=[Surveys - Properties].[Analysis1Code]) As Analysis1Name, " +
                            "(SELECT TOP 1 [Analysis2Name] FROM [Surveys - Analysis 2] WHERE [Surveys - Analysis 2].[Analysis2Code]=[Surveys - Properties].[Analysis2Code]) As Analysis2Name, " +
                            "(SELECT TOP 1 [Analysis3Name] FROM [Surveys - Analysis 3] WHERE [Surveys - Analysis 3].[Analysis3Code]=[Surveys - Properties].[Analysis3Code]) As Analysis3Name, " +
                            "(SELECT TOP 1 [Analysis4Name] FROM [Surveys - Analysis 4] WHERE [Surveys - Analysis 4].[Analysis4Code]=[Surveys - Properties].[Analysis4Code]) As Analysis4Name, " + 
                            "[GovernmentUPRN] " +
                            "from [Surveys - Properties] where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(Uprn) + "';";

            try
            {
                // As in the PropertyCode overload, a missing row gives null rather than an
                // exception.
                DataRow row = server.GetDataRow(sqlCommand);

                if (row == null)
                {
                    return null;
                }

                Address result = new Address();
                result.Address1 = ConvertAdapter.ToString(row["Address1"]);
                result.Address2 = ConvertAdapter.ToString(row["Address2"]);
                result.AddressList = ConvertAdapter.ToBoolean(row["AddressList"]);
                result.ArchetypeCode = ConvertAdapter.ToInt32(row["ArchetypeCode"]);
                result.BlockCode = ConvertAdapter.ToInt32(row["BlockCode"]);
                result.ClonedFromUPRN = ConvertAdapter.ToString(row["ClonedFromUPRN"]);
                result.CloneType = ConvertAdapter.ToString(row["CloneType"]);
                result.Comments = ConvertAdapter.ToString(row["Comments"]);
                result.ConsultantName = ConvertAdapter.ToString(row["ConsultantName"]);
                result.County = ConvertAdapter.ToString(row["County"]);
                result.DataValidationOverride = ConvertAdapter.ToBoolean(row["DataValidationOverride"]);
                result.Declaration = ConvertAdapter.ToString(row["Declaration"]);
                result.DemolishedDate = ConvertAdapter.ToNullableDateTime(row["DemolishedDate"]);
                result.DemolishedProperty = ConvertAdapter.ToBoolean(row["DemolishedProperty"]);
                result.DetrArchetypeCode = ConvertAdapter.ToInt32(row["DetrArchetypeCode"]);
                result.DistrictCode = ConvertAdapter.ToInt32(row["DistrictCode"]);
                result.EstateCode = ConvertAdapter.ToInt32(row["EstateCode"]);
                result.Found = ConvertAdapter.ToBoolean(row["Found"]);
                result.FoundIn = ConvertAdapter.ToString(row["FoundIn"]);
                result.LeaseExpiryDate = ConvertAdapter.ToNullableDateTime(row["LeaseExpiryDate"]);
                result.LeaseProperty = ConvertAdapter.ToBoolean(row["LeaseProperty"]);
                result.Marked = ConvertAdapter.ToBoolean(row["Marked"]);
                result.NoAccess = ConvertAdapter.ToBoolean(row["NoAccess"]);
                result.Postcode = ConvertAdapter.ToString(row["Postcode"]);
                result.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
                result.Resurvey = ConvertAdapter.ToBoolean(row["Resurvey"]);
                result.SoldDate = ConvertAdapter.ToNullableDateTime(row["SoldDate"]);
                result.SoldProperty = ConvertAdapter.ToBoolean(row["SoldProperty"]);
                result.SurveyDate = ConvertAdapter.ToNullableDateTime(row["SurveyDate"]);
                result.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
                result.SurveyTemplate = ConvertAdapter.ToBoolean(row["SurveyTemplate"]);
                result.SurveyType = ConvertAdapter.ToString(row["SurveyType"]);
                result.Town = ConvertAdapter.ToString(row["Town"]);
                result.Updated = ConvertAdapter.ToBoolean(row["Updated"]);
                result.UPRN = ConvertAdapter.ToString(row["UPRN"]);
                result.Validated = ConvertAdapter.ToBoolean(row["Validated"]);
                result.TransferedProperty = ConvertAdapter.ToBoolean(row["TransferedProperty"]);
                result.TransferedDate = ConvertAdapter.ToNullableDateTime(row["TransferedDate"]);
                result.ExpiredProperty1 = ConvertAdapter.ToBoolean(row["ExpiredProperty1"]);
                result.ExpiredDate1 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate1"]);
                result.ExpiredProperty2 = ConvertAdapter.ToBoolean(row["ExpiredProperty2"]);
                result.ExpiredDate2 = ConvertAdapter.ToNullableDateTime(row["ExpiredDate2"]);
                result.Rent = ConvertAdapter.ToDouble(row["Rent"]);
                result.Analysis1Code = ConvertAdapter.ToInt32(row["Analysis1Code"]);
                result.Analysis2Code = ConvertAdapter.ToInt32(row["Analysis2Code"]);
                result.Analysis3Code = ConvertAdapter.ToInt32(row["Analysis3Code"]);
                result.Analysis4Code = ConvertAdapter.ToInt32(row["Analysis4Code"]);
                result.DistrictName = ConvertAdapter.ToString(row["DistrictName"]);
                result.EstateName = ConvertAdapter.ToString(row["EstateName"]);
                result.BlockName = ConvertAdapter.ToString(row["BlockName"]);
                result.ArchetypeName = ConvertAdapter.ToString(row["ArchetypeName"]);
                result.Analysis1Name = ConvertAdapter.ToString(row["Analysis1Name"]);
                result.Analysis2Name = ConvertAdapter.ToString(row["Analysis2Name"]);
                result.Analysis3Name = ConvertAdapter.ToString(row["Analysis3Name"]);
                result.Analysis4Name = ConvertAdapter.ToString(row["Analysis4Name"]);
                result.GovernmentUPRN = ConvertAdapter.ToString(row["GovernmentUPRN"]);

                return result;
            }
            catch (Exception exception)
            {
                throw new DataAccessException(sqlCommand, exception);
            }
        }


		/// <summary>
		/// Inserts a new property row from addressIn, then sets Latitude and Longitude to 0 on rows
		/// with the same UPRN. PropertyCode is not in the column list, so its value is supplied on
		/// the database side.
		/// </summary>
		public void CreateAddress(Address addressIn, SQLServer server)
		{
			string sqlCommand;

			// The DetrArchetypeCode written is the value from GetDefaultDetrArchetypeCode, not
			// addressIn.DetrArchetypeCode. A new row therefore always starts with the lookup
			// table's default (or 0 if that lookup fails).
			sqlCommand =	"insert into [Surveys - Properties] " +
							"([Address1],[Address2],[AddressList],[ArchetypeCode],[BlockCode],[ClonedFromUPRN]," +
							"[CloneType],[Comments],[ConsultantName],[County],[DataValidationOverride],[Declaration],[DemolishedDate]," +
							"[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[Found],[FoundIn],[LeaseExpiryDate]," +
							"[LeaseProperty],[Marked],[NoAccess],[Postcode],[Resurvey],[SoldDate],[SoldProperty],[SurveyDate],"+
							"[SurveyorName],[SurveyTemplate],[SurveyType],[Town],[Updated],[UPRN],[Validated],[TransferedProperty],[TransferedDate],[ExpiredProperty1],[ExpiredDate1],[ExpiredProperty2],[ExpiredDate2],[Rent]," +
                            "[Analysis1Code],[Analysis2Code],[Analysis3Code],[Analysis4Code], [GovernmentUPRN] ) " +
							"values " +
							"('" + SqlHelpers.SafeSqlLiteral(addressIn.Address1) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.Address2) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.AddressList) + ", " +
							addressIn.ArchetypeCode + ", "+ addressIn.BlockCode + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.ClonedFromUPRN) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.CloneType) + "' , '" +
							SqlHelpers.SafeSqlLiteral(addressIn.Comments) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.ConsultantName) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.County) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.DataValidationOverride) + ", '" +
							SqlHelpers.SafeSqlLiteral(addressIn.Declaration) + "' , " + SqlHelpers.ConvertDateSqlString(addressIn.DemolishedDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.DemolishedProperty) + ", " +
							this.GetDefaultDetrArchetypeCode(server) + ", "+ addressIn.DistrictCode + ", "+ addressIn.EstateCode + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.Found) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.FoundIn) + "' , " +
							SqlHelpers.ConvertDateSqlString(addressIn.LeaseExpiryDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.LeaseProperty) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.Marked) + ", " +
							SqlHelpers.ConvertBooleanToBit(addressIn.NoAccess) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.Postcode) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Resurvey) + ", "+
							SqlHelpers.ConvertDateSqlString(addressIn.SoldDate) + ", " +SqlHelpers.ConvertBooleanToBit(addressIn.SoldProperty)+ ", " + SqlHelpers.ConvertDateSqlString(addressIn.SurveyDate) + ", '" +
							SqlHelpers.SafeSqlLiteral(addressIn.SurveyorName) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.SurveyTemplate) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.SurveyType) + "' , '" + 
							SqlHelpers.SafeSqlLiteral(addressIn.Town) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Updated) + ", '"+ SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Validated) + ", " +
							SqlHelpers.ConvertBooleanToBit(addressIn.TransferedProperty) + ", " + SqlHelpers.ConvertDateSqlString(addressIn.TransferedDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty1) + ", " +
							SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate1) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty2) + ", " + SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate2) + ", " +
							addressIn.Rent + ", " + addressIn.Analysis1Code + ", " +
							addressIn.Analysis2Code + ", " + addressIn.Analysis3Code + ", " +
                            addressIn.Analysis4Code + ", " +
                            "'" + SqlHelpers.SafeSqlLiteral(addressIn.GovernmentUPRN) + "' )";

			// The insert failing stops the method with a DataAccessException, and the coordinate
			// update is never attempted.
			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(sqlCommand, ex);
			}

			// The coordinate reset runs only after a successful insert and matches by UPRN. It
			// therefore touches every row sharing that UPRN, not only the one just inserted.
			sqlCommand =	"update [Surveys - Properties] " +
							"set Latitude = 0, Longitude = 0 " + 
							"where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "'";
			// Any error from the coordinate update is caught and discarded, so the method's
			// outcome depends only on the insert.
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

        /// <summary>
        /// Same as CreateAddress except that addressIn.PropertyCode is written explicitly, so the
        /// caller chooses the code. It must not already be in use. SelectNextAvaliablePropertyCode
        /// returns one more than the current maximum, which is a value this method can take.
        /// </summary>
        public void CreateAddressCopy(Address addressIn, SQLServer server)
        {
            string sqlCommand;

            // As in CreateAddress, DetrArchetypeCode comes from GetDefaultDetrArchetypeCode rather
            // than from addressIn.
            sqlCommand = "insert into [Surveys - Properties] " +
                            "([PropertyCode], [Address1],[Address2],[AddressList],[ArchetypeCode],[BlockCode],[ClonedFromUPRN]," +
                            "[CloneType],[Comments],[ConsultantName],[County],[DataValidationOverride],[Declaration],[DemolishedDate]," +
                            "[DemolishedProperty],[DetrArchetypeCode],[DistrictCode],[EstateCode],[Found],[FoundIn],[LeaseExpiryDate]," +
                            "[LeaseProperty],[Marked],[NoAccess],[Postcode],[Resurvey],[SoldDate],[SoldProperty],[SurveyDate]," +
                            "[SurveyorName],[SurveyTemplate],[SurveyType],[Town],[Updated],[UPRN],[Validated],[TransferedProperty],[TransferedDate],[ExpiredProperty1],[ExpiredDate1],[ExpiredProperty2],[ExpiredDate2],[Rent]," +
                            "[Analysis1Code],[Analysis2Code],[Analysis3Code],[Analysis4Code], [GovernmentUPRN] ) " +
                            "values " +
                            "(" + addressIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.Address1) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.Address2) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.AddressList) + ", " +
                            addressIn.ArchetypeCode + ", " + addressIn.BlockCode + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.ClonedFromUPRN) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.CloneType) + "' , '" +
                            SqlHelpers.SafeSqlLiteral(addressIn.Comments) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.ConsultantName) + "' , '" + SqlHelpers.SafeSqlLiteral(addressIn.County) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.DataValidationOverride) + ", '" +
                            SqlHelpers.SafeSqlLiteral(addressIn.Declaration) + "' , " + SqlHelpers.ConvertDateSqlString(addressIn.DemolishedDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.DemolishedProperty) + ", " +
                            this.GetDefaultDetrArchetypeCode(server) + ", " + addressIn.DistrictCode + ", " + addressIn.EstateCode + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.Found) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.FoundIn) + "' , " +
                            SqlHelpers.ConvertDateSqlString(addressIn.LeaseExpiryDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.LeaseProperty) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.Marked) + ", " +
                            SqlHelpers.ConvertBooleanToBit(addressIn.NoAccess) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.Postcode) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Resurvey) + ", " +
                            SqlHelpers.ConvertDateSqlString(addressIn.SoldDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.SoldProperty) + ", " + SqlHelpers.ConvertDateSqlString(addressIn.SurveyDate) + ", '" +
                            SqlHelpers.SafeSqlLiteral(addressIn.SurveyorName) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.SurveyTemplate) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.SurveyType) + "' , '" +
                            SqlHelpers.SafeSqlLiteral(addressIn.Town) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "' , " + SqlHelpers.ConvertBooleanToBit(addressIn.Validated) + ", " +
                            SqlHelpers.ConvertBooleanToBit(addressIn.TransferedProperty) + ", " + SqlHelpers.ConvertDateSqlString(addressIn.TransferedDate) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty1) + ", " +
                            SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate1) + ", " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty2) + ", " + SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate2) + ", " +
                            addressIn.Rent + ", " + addressIn.Analysis1Code + ", " +
                            addressIn.Analysis2Code + ", " + addressIn.Analysis3Code + ", " +
                            addressIn.Analysis4Code + ", " +
                            "'" + SqlHelpers.SafeSqlLiteral(addressIn.GovernmentUPRN) + "' )";

            // A failed insert, for example because of a code that is already taken, is wrapped in
            // DataAccessException with the full statement, and the coordinate update is skipped.
            try
            {
                server.Execute(sqlCommand);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sqlCommand, ex);
            }

            // As after CreateAddress, Latitude and Longitude are zeroed on all rows with this
            // UPRN, and any failure is ignored.
            sqlCommand = "update [Surveys - Properties] " +
                            "set Latitude = 0, Longitude = 0 " +
                            "where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "'";
            try
            {
                server.Execute(sqlCommand);
            }
            catch { }
        }

		/// <summary>
		/// Overwrites every stored column of the row whose PropertyCode equals
		/// addressIn.PropertyCode, including UPRN and GovernmentUPRN. It then zeroes that UPRN's
		/// coordinates. A PropertyCode with no row updates nothing, and no error is raised.
		/// </summary>
		public void UpdateAddress(Address addressIn, SQLServer server)
		{
			string sqlCommand;

			// Unlike the create methods, DetrArchetypeCode is taken from addressIn, so a value
			// read with SelectAddress and saved back is kept.
			sqlCommand =	"update [Surveys - Properties] " +
							"set [Address1] = '" + SqlHelpers.SafeSqlLiteral(addressIn.Address1) + "' , [Address2] = '" + SqlHelpers.SafeSqlLiteral(addressIn.Address2) + "' , [AddressList] = " + SqlHelpers.ConvertBooleanToBit(addressIn.AddressList) + ", [ArchetypeCode] = " +
							addressIn.ArchetypeCode + ", [BlockCode] = " + addressIn.BlockCode + ", [ClonedFromUPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.ClonedFromUPRN) + "' , [CloneType] = '" + SqlHelpers.SafeSqlLiteral(addressIn.CloneType) + "' , [Comments] = '" + 
							SqlHelpers.SafeSqlLiteral(addressIn.Comments) + "' , [ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(addressIn.ConsultantName) + "' , [County] = '" + SqlHelpers.SafeSqlLiteral(addressIn.County) + "' , [DataValidationOverride] = " + SqlHelpers.ConvertBooleanToBit(addressIn.DataValidationOverride) + ", [Declaration] = '" +
							SqlHelpers.SafeSqlLiteral(addressIn.Declaration) + "' , [DemolishedDate] = " + SqlHelpers.ConvertDateSqlString(addressIn.DemolishedDate) + ", [DemolishedProperty] = " + SqlHelpers.ConvertBooleanToBit(addressIn.DemolishedProperty) + ", [DetrArchetypeCode] = " +
							addressIn.DetrArchetypeCode + ", [DistrictCode] = " + addressIn.DistrictCode + ", [EstateCode] = " + addressIn.EstateCode + ", [Found] = " + SqlHelpers.ConvertBooleanToBit(addressIn.Found) + ", [FoundIn] = '" + SqlHelpers.SafeSqlLiteral(addressIn.FoundIn) + "' , [LeaseExpiryDate] = " +
							SqlHelpers.ConvertDateSqlString(addressIn.LeaseExpiryDate) + ", [LeaseProperty] = " + SqlHelpers.ConvertBooleanToBit(addressIn.LeaseProperty) + ", [Marked] = " + SqlHelpers.ConvertBooleanToBit(addressIn.Marked) + ", [NoAccess] = " + SqlHelpers.ConvertBooleanToBit(addressIn.NoAccess) + ", [Postcode] = '" +
							SqlHelpers.SafeSqlLiteral(addressIn.Postcode) + "' , [Resurvey] = " + SqlHelpers.ConvertBooleanToBit(addressIn.Resurvey) + ", [SoldDate] = " + SqlHelpers.ConvertDateSqlString(addressIn.SoldDate) + ", [SoldProperty] = " + SqlHelpers.ConvertBooleanToBit(addressIn.SoldProperty) + ", [SurveyDate] = " +
							SqlHelpers.ConvertDateSqlString(addressIn.SurveyDate) + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(addressIn.SurveyorName) + "' , [SurveyTemplate] = " + SqlHelpers.ConvertBooleanToBit(addressIn.SurveyTemplate) + ", [SurveyType] = '" + SqlHelpers.SafeSqlLiteral(addressIn.SurveyType) + "' , [Town] = '" +
							SqlHelpers.SafeSqlLiteral(addressIn.Town) + "' , [Updated] = " + SqlHelpers.ConvertBooleanToBit(addressIn.Updated) + ", [UPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "' , [Validated] = " + SqlHelpers.ConvertBooleanToBit(addressIn.Validated) + ", " +
							"[TransferedProperty] = " + SqlHelpers.ConvertBooleanToBit(addressIn.TransferedProperty) + ", [TransferedDate] = " + SqlHelpers.ConvertDateSqlString(addressIn.TransferedDate) + ", [ExpiredProperty1] = " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty1) + ", " +
							"[ExpiredDate1] = " + SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate1) + ", [ExpiredProperty2] = " + SqlHelpers.ConvertBooleanToBit(addressIn.ExpiredProperty2) + ", [ExpiredDate2] = " + SqlHelpers.ConvertDateSqlString(addressIn.ExpiredDate2) + ", " +
							"[Rent] = " + addressIn.Rent + ", [Analysis1Code] = " + addressIn.Analysis1Code + ", " +
							"[Analysis2Code] = " + addressIn.Analysis2Code + ", [Analysis3Code] = " + addressIn.Analysis3Code + ", [Analysis4Code] = " + addressIn.Analysis4Code + ", [GovernmentUPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.GovernmentUPRN) + "' where [PropertyCode] = " + addressIn.PropertyCode + ";";

			// A failure in the main update is wrapped with its SQL text, and the coordinate reset
			// is not run.
			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(sqlCommand, ex);
			}

			// The reset uses the UPRN just written. If the update changed the UPRN, the rows
			// matched are those with the new value.
			sqlCommand =	"update [Surveys - Properties] " +
							"set Latitude = 0, Longitude = 0 " + 
							"where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(addressIn.UPRN) + "'";
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

		/// <summary>
		/// Deletes the property row, then its rows in [Surveys - Maintenance - Data], as two
		/// separate statements on the same server.
		/// </summary>
		public void DeleteAddress(int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			sqlCommand="delete from [Surveys - Properties] where [PropertyCode] = " + PropertyCode + ";";

			try
			{
				// If the first delete throws, the maintenance rows are left in place. If the
				// second throws, the property row is already gone.
				server.Execute(sqlCommand);
				server.Execute("delete from [Surveys - Maintenance - Data] where [PropertyCode] = " + PropertyCode + ";");
			}
			catch(Exception ex)
			{
				// The wrapped exception always carries the first statement's text, even when the
				// maintenance delete was the one that failed.
				throw new DataAccessException(sqlCommand, ex);
			}
		}

		/// <summary>
		/// Replaces only the [Declaration] column of one property. Any database error is rethrown
		/// as is, without the SQL text.
		/// </summary>
		public void UpdateTenantDeclaration(int PropertyCode, string Declaration, SQLServer server)
		{
			string sqlCommand;

			sqlCommand =	"update [Surveys - Properties] " +
							"set [Declaration] = '" + SqlHelpers.SafeSqlLiteral(Declaration) + "' " +
							"where [PropertyCode] = " + PropertyCode + ";";
			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception ex)
			{throw ex;}
		}
		
		/// <summary>
		/// Looks up the PropertyCode for a UPRN on a newly created server. It throws rather than
		/// returning a sentinel when no property has that UPRN.
		/// </summary>
		public int GetPropertyCode(string Uprn)
		{
			SQLServer server;
			string sqlCommand;

			server=Utilities.CreateSqlServer();

			sqlCommand=	"select [PropertyCode] " +
						"from [Surveys - Properties] " +
						"where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(Uprn) + "';";

			try
			{
				DataRow row=server.GetDataRow(sqlCommand);
				
				// A missing row is turned into an exception that names the UPRN. The catch below
				// rethrows it like any other error.
				if(row==null) 
				{
					throw new Exception("PropertyCode not found for UPRN '" + Uprn + "'");
				}

				// The value goes through ToString before ConvertAdapter.ToInt32, so the conversion
				// works from the text form of the column.
				return ConvertAdapter.ToInt32(row["PropertyCode"].ToString());
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// Same lookup as the one-argument overload, on the caller's server. It throws when the
		/// UPRN is not found.
		/// </summary>
		public int GetPropertyCode(string Uprn, SQLServer server)
		{
			string sqlCommand;

			sqlCommand=	"select [PropertyCode] " +
						"from [Surveys - Properties] " +
						"where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(Uprn) + "';";

			try
			{
				DataRow row=server.GetDataRow(sqlCommand);
				
				if(row==null) 
				{
					throw new Exception("PropertyCode not found for UPRN '" + Uprn + "'");
				}

				return ConvertAdapter.ToInt32(row["PropertyCode"].ToString());
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// Returns the UPRN for a PropertyCode, using a new server.
		/// </summary>
		public string GetUprn(int PropertyCode)
		{
			return this.GetUprn(PropertyCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Reads [UPRN] for one PropertyCode and returns its text form. A NULL UPRN becomes an
		/// empty string, because DBNull.ToString returns String.Empty.
		/// </summary>
		public string GetUprn(int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			sqlCommand=	"select [UPRN] " +
						"from [Surveys - Properties] " +
						"where [PropertyCode] = " + PropertyCode.ToString() + ";";

			try
			{
				// Indexing the returned row assumes it exists. Any failure is rethrown unwrapped.
				return server.GetDataRow(sqlCommand)[0].ToString();
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}
		
		/// <summary>
		/// Returns the formatted address text for a PropertyCode, using a new server.
		/// </summary>
		public string GetAddress(int PropertyCode)
		{
			return this.GetAddress(PropertyCode, Utilities.CreateSqlServer());
		}
		
		/// <summary>
		/// Formatting is done on the database by dbo.fnFormatAddress from the five address columns.
		/// The shape of the text depends on that function, not on this code.
		/// </summary>
		public string GetAddress(int PropertyCode, SQLServer server)
		{
			string sqlCommand;

			sqlCommand=	"select dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) " +
						"from [Surveys - Properties] " +
						"where [PropertyCode] = " + PropertyCode.ToString() + ";";

			try
			{
				return server.GetDataRow(sqlCommand)[0].ToString();
			}
			catch(Exception ex)
			{
				throw ex;
			}
		}

		/// <summary>
		/// Finds the DETR archetype code to give new properties. It prefers a row flagged [Default]
		/// = 1, then falls back to any row. Every error, including an empty lookup table, yields 0.
		/// </summary>
		public int GetDefaultDetrArchetypeCode(SQLServer server)
		{
			try
			{
				DataTable results=server.GetDataTable("select [DetrArchetypeCode] " +
					"from [Lookup - DETR Archetypes] " +
					"where [Default] = 1");

				// With no flagged default, the second query takes TOP 1 with no ORDER BY, so which
				// row is chosen is left to the database.
				if(results.Rows.Count == 0)
				{
					results=server.GetDataTable("select top 1 [DetrArchetypeCode] " +
						"from [Lookup - DETR Archetypes]");
				}

				// If several rows are flagged default, the first returned row wins. If the table
				// is empty, Rows[0] throws and the catch turns that into 0.
				return ConvertAdapter.ToInt32(results.Rows[0][0]);
			}
			catch
			{
				// Returning 0 instead of throwing lets CreateAddress and CreateAddressCopy still
				// build their insert when this lookup fails.
				return 0;
			}
		}

		#endregion

		#region Location Categories

		/// <summary>
		/// Lists the distinct values of one location field using a new server.
		/// </summary>
		public ArrayList SelectPredictedAddressFields(Utilities.LocationDescription field)
		{
			return SelectPredictedAddressFields(field, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Returns the distinct values of the column named by field, in sorted order, as strings.
		/// This lets a caller offer existing values, such as towns or postcodes, for a field.
		/// </summary>
		public ArrayList SelectPredictedAddressFields(Utilities.LocationDescription field, SQLServer server)
		{
			ArrayList result=new ArrayList();
			string sqlCommand;

			// The enum name is used both as the column name and, through GetTableName, to choose
			// the table. For example, Town gives "select DISTINCT [Town] from [Surveys -
			// Properties] ORDER BY [Town]".
			sqlCommand = "select DISTINCT [" + field.ToString() + "] " +
				"from " + this.GetTableName(field) + " " +
				"ORDER BY [" + field.ToString() + "]";

			try
			{
				DataTable codes;

				codes=server.GetDataTable(sqlCommand);
				// Each value is read back by the same enum name, so the column returned must carry
				// exactly that name.
				for(int j=0; j<codes.Rows.Count; j++)
				{
					DataRow row=codes.Rows[j];
					result.Add(ConvertAdapter.ToString(row[field.ToString()]));
				}

				return result;
			}
			catch(Exception exception)
			{
				throw new DataAccessException(sqlCommand, exception);
			}
		}

		/// <summary>
		/// True for any LocationDescription whose name begins with "Analysis", for example
		/// Analysis1 through Analysis4. The test is on the enum name text, so a new member starting
		/// with that word would also count.
		/// </summary>
		public bool IsAnalysisCategory(Utilities.LocationDescription DatabaseDescription)
		{
			return DatabaseDescription.ToString().StartsWith("Analysis");
		}

		/// <summary>
		/// Maps a LocationDescription to the table that holds its values. The four analysis values
		/// have their own tables, address-part fields live in [Surveys - Properties], and all
		/// others follow a naming pattern.
		/// </summary>
		public string GetTableName(Utilities.LocationDescription DatabaseDescription)
		{
			SQLServer server;

			server=Utilities.CreateSqlServer();

			// The address fields and SurveyType and CloneType are columns of the properties table
			// itself, so they share one table name.
			switch(DatabaseDescription)
			{
				case Utilities.LocationDescription.Analysis1			: return "[Surveys - Analysis 1]";
				case Utilities.LocationDescription.Analysis2			: return "[Surveys - Analysis 2]";
				case Utilities.LocationDescription.Analysis3			: return "[Surveys - Analysis 3]";
                case Utilities.LocationDescription.Analysis4            : return "[Surveys - Analysis 4]";
				case Utilities.LocationDescription.Address1				:
				case Utilities.LocationDescription.Address2				:
				case Utilities.LocationDescription.Town					:
				case Utilities.LocationDescription.County				:
				case Utilities.LocationDescription.Postcode				:
                case Utilities.LocationDescription.SurveyType:
                case Utilities.LocationDescription.CloneType:
					return "[Surveys - Properties]";
				// Other members get "[Surveys - " + name + "s]". For example, a member named
				// Estate would map to "[Surveys - Estates]". The plural table must exist, or the
				// query fails at run time.
				default									: return "[Surveys - " + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "s]";
			}
		}

		/// <summary>
		/// Sets one column of one property to a text value, choosing the column by name at run
		/// time. There is no try block, so database errors reach the caller unwrapped.
		/// </summary>
		public void UpdateSurveyPropertiesTable(SQLServer server, string FieldName, string FieldValue, int PropertyCode)
		{
			// The column name is bracket-quoted with each "]" doubled, so "a]b" becomes "[a]]b]".
			// A null name becomes "[]". The value is always written as a quoted string literal.
			server.Execute("UPDATE [Surveys - Properties] SET [" + (FieldName ?? string.Empty).Replace("]", "]]") + "]='" + SqlHelpers.SafeSqlLiteral(FieldValue) + "' " +
				"WHERE [PropertyCode]='" + PropertyCode + "'\r\n");
		}

		/// <summary>
		/// Lists all categories of one kind using a new server.
		/// </summary>
		public ArrayList SelectMultipleLocationCategory(Utilities.LocationDescription DatabaseDescription)
		{
			return SelectMultipleLocationCategory(DatabaseDescription, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Reads every row of a category table as LocationCategory objects sorted by name. The
		/// column names are derived from the enum name, so District would read [DistrictCode] and
		/// [DistrictName].
		/// </summary>
		public ArrayList SelectMultipleLocationCategory(Utilities.LocationDescription DatabaseDescription, SQLServer server)
		{
			ArrayList result=new ArrayList();
			string sqlCommand;

			// The table must have [Default], [Marked] and the two derived Code and Name columns.
			// The analysis tables, for example, are expected to have [Analysis1Code] and
			// [Analysis1Name].
			sqlCommand = "select [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
				"from " + this.GetTableName(DatabaseDescription) + " " +
				"order by [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name]";

			try
			{
				DataTable codes;

				codes=server.GetDataTable(sqlCommand);
				for(int j=0; j<codes.Rows.Count; j++)
				{
					DataRow row=codes.Rows[j];

					LocationCategory temp = new LocationCategory();
					temp.Default = ConvertAdapter.ToBoolean(row["Default"]);
					// The row is indexed with the plain enum name plus "Code" or "Name", which
					// must equal the names used in the query text.
					temp.Code = ConvertAdapter.ToInt32(row[DatabaseDescription.ToString() + "Code"]);
					temp.Name = ConvertAdapter.ToString(row[DatabaseDescription.ToString() + "Name"]);
					temp.Marked = ConvertAdapter.ToBoolean(row["Marked"]);
					result.Add(temp);
				}

				return result;
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Loads one category by code on a new server and returns null when no row has that code.
		/// </summary>
		public LocationCategory SelectLocationCategory(Utilities.LocationDescription DatabaseDescription, long Code)
		{
			SQLServer server;
			string sqlCommand;

			server=Utilities.CreateSqlServer();

			// The code is a long placed directly into the WHERE clause, compared against the
			// derived Code column.
			sqlCommand = "select [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
				"from " + this.GetTableName(DatabaseDescription) + " " +
				"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + Code + ";";

			try
			{
				DataRow row=server.GetDataRow(sqlCommand);

				// A missing row returns null here, so callers must test the result before use.
				if(row==null)
				{
					return null;
				}

				LocationCategory locationcategory = new LocationCategory();
					locationcategory.Default = ConvertAdapter.ToBoolean(row["Default"]);
					locationcategory.Code = ConvertAdapter.ToInt32(row[DatabaseDescription.ToString() + "Code"]);
					locationcategory.Name = ConvertAdapter.ToString(row[DatabaseDescription.ToString() + "Name"]);
					locationcategory.Marked = ConvertAdapter.ToBoolean(row["Marked"]);

				return locationcategory;
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Loads a category by exact name using a new server.
		/// </summary>
		public LocationCategory SelectLocationCategory(Utilities.LocationDescription DatabaseDescription, string Name)
		{
			return this.SelectLocationCategory(DatabaseDescription, Name, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Finds one category whose derived Name column equals Name, and returns null if there is
		/// none.
		/// </summary>
		public LocationCategory SelectLocationCategory(Utilities.LocationDescription DatabaseDescription, string Name, SQLServer server)
		{
			string sqlCommand;

			// The name is quoted after SafeSqlLiteral, and the comparison follows the database's
			// collation rules for case and trailing spaces.
			sqlCommand = "select [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
				"from " + this.GetTableName(DatabaseDescription) + " " +
				"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name] = '" + SqlHelpers.SafeSqlLiteral(Name) + "';";

			try
			{
				DataRow row=server.GetDataRow(sqlCommand);

				if(row==null)
				{
					return null;
				}

				LocationCategory locationcategory = new LocationCategory();
					locationcategory.Default = ConvertAdapter.ToBoolean(row["Default"]);
					locationcategory.Code = ConvertAdapter.ToInt32(row[DatabaseDescription.ToString() + "Code"]);
					locationcategory.Name = ConvertAdapter.ToString(row[DatabaseDescription.ToString() + "Name"]);
					locationcategory.Marked = ConvertAdapter.ToBoolean(row["Marked"]);

				return locationcategory;
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Inserts a category with an explicit code, on a new server, then runs a
		/// Latitude/Longitude update on the table and ignores any error from it. The overload that
		/// takes a server leaves the code out and lets the database supply it.
		/// </summary>
		public void CreateLocationCategory(Utilities.LocationDescription DatabaseDescription, LocationCategory locationcategoryIn)
		{
			SQLServer server;
			string sqlCommand;

			server=Utilities.CreateSqlServer();

			// The caller's Code is written into the derived Code column, so it must not collide
			// with an existing code in that table.
			sqlCommand = "insert into " + this.GetTableName(DatabaseDescription) + " ([Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked]) values (" +
				SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Default) + ", " + locationcategoryIn.Code + ", '" + SqlHelpers.SafeSqlLiteral(locationcategoryIn.Name) + "' , " +
				SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Marked) + ")";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}

			// This second update is separate from the insert. Any exception from it is discarded,
			// so it never affects whether the method succeeds.
			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
							"set Latitude = 0, Longitude = 0";
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

		/// <summary>
		/// Changes the Default flag, name and Marked flag of the category identified by its Code,
		/// using a new server. The code itself is never changed.
		/// </summary>
		public void UpdateLocationCategory(Utilities.LocationDescription DatabaseDescription, LocationCategory locationcategoryIn)
		{
			SQLServer server;
			string sqlCommand;

			server=Utilities.CreateSqlServer();
			// Rows are matched by locationcategoryIn.Code. An unknown code updates nothing and
			// raises no error.
			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
				"set [Default] = " + SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Default) + ", [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name] = '" + SqlHelpers.SafeSqlLiteral(locationcategoryIn.Name) + "' , [Marked] = " + SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Marked) + " " +
				"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + locationcategoryIn.Code + ";";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}

			// As after the insert, a Latitude/Longitude update follows, and its errors are
			// swallowed.
			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
							"set Latitude = 0, Longitude = 0";
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

		/// <summary>
		/// Deletes a category by code on a new server. Properties that still point at the code are
		/// not touched here.
		/// </summary>
		public void DeleteLocationCategory(Utilities.LocationDescription DatabaseDescription, long Code)
		{
			SQLServer server;
			string sqlCommand;

			server=Utilities.CreateSqlServer();

			// The same derived Code column as in the select methods identifies the row. An absent
			// code deletes nothing.
			sqlCommand = "delete from " + this.GetTableName(DatabaseDescription) + " where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + Code + ";";
			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Loads one category by code on the caller's server, mapping the same four columns as the
		/// other category readers.
		/// </summary>
		public LocationCategory SelectLocationCategory(Utilities.LocationDescription DatabaseDescription, long Code, SQLServer server)
		{
			string sqlCommand;

			sqlCommand = "select [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
				"from " + this.GetTableName(DatabaseDescription) + " " +
				"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + Code + ";";

			try
			{
				// The row is used directly for mapping, so a code with no row makes the indexer
				// fail, and the catch rethrows that.
				DataRow row=server.GetDataRow(sqlCommand);

				LocationCategory locationcategory = new LocationCategory();
					locationcategory.Default = ConvertAdapter.ToBoolean(row["Default"]);
					locationcategory.Code = ConvertAdapter.ToInt32(row[DatabaseDescription.ToString() + "Code"]);
					locationcategory.Name = ConvertAdapter.ToString(row[DatabaseDescription.ToString() + "Name"]);
					locationcategory.Marked = ConvertAdapter.ToBoolean(row["Marked"]);

				return locationcategory;
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Inserts a category on the caller's server without a Code column, so the code comes from
		/// the database side. This differs from the overload without a server, which writes the
		/// caller's Code.
		/// </summary>
		public void CreateLocationCategory(Utilities.LocationDescription DatabaseDescription, LocationCategory locationcategoryIn, SQLServer server)
		{
			string sqlCommand;

			// Only Default, Name and Marked are sent. Any Code set on locationcategoryIn is
			// ignored by this overload.
			sqlCommand = "insert into " + this.GetTableName(DatabaseDescription) + " ([Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked]) values (" +
				SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Default) + ", '" + SqlHelpers.SafeSqlLiteral(locationcategoryIn.Name) + "', " +
				SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Marked) + ")";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}

			// A Latitude/Longitude update follows the insert, and any error from it is discarded.
			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
							"set Latitude = 0, Longitude = 0";
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

		/// <summary>
		/// Updates Default, Name and Marked by Code on the caller's server, then runs the same
		/// error-ignoring coordinate update.
		/// </summary>
		public void UpdateLocationCategory(Utilities.LocationDescription DatabaseDescription, LocationCategory locationcategoryIn, SQLServer server)
		{
			string sqlCommand;

			// Matching by Code means the name can be changed freely, while the code stays the key.
			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
				"set [Default] = " + SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Default) + ", [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name] = '" + SqlHelpers.SafeSqlLiteral(locationcategoryIn.Name) + "' , [Marked] = " + SqlHelpers.ConvertBooleanToBit(locationcategoryIn.Marked) + " " +
				"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + locationcategoryIn.Code + ";";

			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}

			sqlCommand =	"update " + this.GetTableName(DatabaseDescription) + " " +
							"set Latitude = 0, Longitude = 0";
			try
			{
				server.Execute(sqlCommand);
			}
			catch{}
		}

		/// <summary>
		/// Deletes the category with the given code on the caller's server and rethrows any error
		/// unchanged.
		/// </summary>
		public void DeleteLocationCategory(Utilities.LocationDescription DatabaseDescription, long Code, SQLServer server)
		{
			string sqlCommand;

			sqlCommand = "delete from " + this.GetTableName(DatabaseDescription) + " where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code] = " + Code + ";";
			try
			{
				server.Execute(sqlCommand);
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}

		/// <summary>
		/// Picks the category to use when none is specified. It tries, in order, a row flagged
		/// [Default] = 1, then the first row whose name contains "undefined", then any row. It
		/// throws only when the table is empty.
		/// </summary>
		public LocationCategory SelectDefaultLocationCategory(Utilities.LocationDescription DatabaseDescription, SQLServer server)
		{
			string sqlDefaultCommand;
			string sqlUndefinedCommand;
			string sqlAnyCommand;

			// The first query has no TOP 1, so if several rows are flagged default, GetDataRow
			// decides which one is used.
			sqlDefaultCommand = "select [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
				"from " + this.GetTableName(DatabaseDescription) + " " +
				"where [Default] = 1;";

			// The LIKE pattern matches "undefined" anywhere in the name, for example "Undefined"
			// or "Area undefined", depending on the collation's case rules.
			sqlUndefinedCommand	=	"select top 1 [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
									"from " + this.GetTableName(DatabaseDescription) + " " +
									"where [" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name] like '%undefined%'";

			// The last fallback takes any row at all, with no ordering, so the result on this path
			// is arbitrary but never null while the table has rows.
			sqlAnyCommand		=	"select top 1 [Default],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Code],[" + SqlHelpers.SafeSqlLiteral(DatabaseDescription.ToString()) + "Name],[Marked] " +
									"from " + this.GetTableName(DatabaseDescription);

			try
			{
				// Each query runs only if the one before it returned no row. For example, with no
				// flagged default but a row named "Undefined", the second query supplies the
				// result and the third is never sent.
				DataRow row=server.GetDataRow(sqlDefaultCommand);
				if(row == null) 
				{
					row=server.GetDataRow(sqlUndefinedCommand);
				}
				if(row == null) 
				{
					row=server.GetDataRow(sqlAnyCommand);
				}
				if(row == null) 
				{
					// Reached only when all three queries found nothing, which means the category
					// table is empty. The message names the category kind.
					throw new Exception("No default " + DatabaseDescription.ToString() + " could be found in the database.");
				}

				// Whichever query supplied the row, the same four columns are mapped, since all
				// three select them in the same shape.
				LocationCategory locationcategory = new LocationCategory();
					locationcategory.Default = ConvertAdapter.ToBoolean(row["Default"]);
					locationcategory.Code = ConvertAdapter.ToInt32(row[DatabaseDescription.ToString() + "Code"]);
					locationcategory.Name = ConvertAdapter.ToString(row[DatabaseDescription.ToString() + "Name"]);
					locationcategory.Marked = ConvertAdapter.ToBoolean(row["Marked"]);

				return locationcategory;
			}
			catch(Exception exception)
			{
				throw exception;
			}
		}
		#endregion
	}
}

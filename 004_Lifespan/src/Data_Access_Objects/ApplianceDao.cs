/*
 * Reads and writes rows of the [Surveys - Appliances] table and converts them to and from
 * Appliance objects. Each method in the Public Methods region gets a SQLServer from
 * Utilities.CreateSqlServer and hands it to a sibling overload, which builds a SQL string, runs it
 * on that server and mostly wraps failures in a DataAccessException carrying the SQL text. Read
 * paths turn each DataRow into an Appliance through DataRowToAppliance, which looks columns up by
 * name, so a query feeding it must select each column it reads. Write paths put text through
 * SqlHelpers.SafeSqlLiteral inside quotes, dates through ConvertDateSqlString and flags through
 * ConvertBooleanToBit. GetUniqueApplianceID and GetApplianceNumber work out the next free ID and
 * number for a property from the rows already stored.
 */
using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// The class has no fields, so an instance carries no state between calls, and each method
	/// depends only on its arguments and the SQLServer it is given or creates.
	/// </summary>
	public class ApplianceDao 
	{	
		#region Constructors	
		
		public ApplianceDao () 
		{
		}
		
		#endregion	
		
		#region Public Methods
		
		/// <summary>
		/// Calls Utilities.CreateSqlServer on every call rather than keeping a server, so two calls
		/// through these convenience overloads do not share the server object; use the overloads
		/// that take a SQLServer to run several statements on one.
		/// </summary>
		public ArrayList SelectMultipleAppliance(int PropertyCode, string ApplianceType)
		{
			return (SelectMultipleAppliance(PropertyCode, ApplianceType, Utilities.CreateSqlServer()));
		}

		/// <summary>
		/// Passes through the null that the server overload returns when no row has this
		/// ApplianceCode, so callers must test the result before use.
		/// </summary>
		public Appliance SelectAppliance(int ApplianceCode)
		{
			return (SelectAppliance(ApplianceCode , Utilities.CreateSqlServer()));
		}

		/// <summary>
		/// The new row's ApplianceCode is not read back, so applianceIn.ApplianceCode is left as it
		/// was; reload by property and ApplianceID if the stored code is needed.
		/// </summary>
		public void CreateAppliance(Appliance applianceIn) 
		{
			CreateAppliance(applianceIn, Utilities.CreateSqlServer());
			return;
		}

		/// <summary>
		/// Overwrites every stored column of the row whose ApplianceCode matches applianceIn, so
		/// applianceIn should be fully loaded first, not built with only the fields being changed.
		/// </summary>
		public void UpdateAppliance(Appliance applianceIn) 
		{
			UpdateAppliance(applianceIn, Utilities.CreateSqlServer());
			return;
		}

		public void DeleteAppliance(int ApplianceCode) 
		{
			DeleteAppliance(ApplianceCode, Utilities.CreateSqlServer());
			return;
		}
		
		/// <summary>
		/// The ID depends on the property's address record as well as on existing appliances; see
		/// the server overload for how the number is chosen.
		/// </summary>
		public string GetUniqueApplianceID(int PropertyCode)
		{
			return (GetUniqueApplianceID(PropertyCode, Utilities.CreateSqlServer()));
		}
		
		/// <summary>
		/// Returns the raw DataTable rather than Appliance objects, one row per distinct type for
		/// the property.
		/// </summary>
		public DataTable SelectMultipleApplianceType(int PropertyCode)
		{
			return (SelectMultipleApplianceType(PropertyCode, Utilities.CreateSqlServer()));
		}		
		
		#endregion
		
		#region Methods for supporting search module
		
		/// <summary>
		/// Loads the appliances of several properties with one query, using a server the caller
		/// supplies. PropertyCodes is a comma-separated list; results come back in whatever order
		/// the database returns, since no order by is given.
		/// </summary>
		public ArrayList SelectAppliancesIn(string PropertyCodes, SQLServer server)
		{
			ArrayList appliances = new ArrayList();
			// The list is rebuilt by SafePropertyCodeList rather than pasted in, so only integer
			// codes reach the IN clause. If no entry parses, no appliance is selected.
			string safePropertyCodes = SafePropertyCodeList(PropertyCodes);
			if (safePropertyCodes.Length == 0)
				return appliances;
			string sqlCmd = "select [ApplianceCode],[PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[Updated] from [Surveys - Appliances] where [PropertyCode] in (" + safePropertyCodes + ")";

			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				// Rows are mapped one at a time through DataRowToAppliance, so a row whose columns
				// do not convert stops the whole call rather than being skipped.
				for(int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					appliances.Add(this.DataRowToAppliance(myRow));
				}

				return appliances;
			}
			catch (Exception e )
			{				
				// The wrapped exception keeps the full SQL text and the original as its inner
				// exception; no partial list is handed back when a row fails.
				throw new DataAccessException(sqlCmd, e);				
			}
		}

		/// <summary>
		/// Same as the typed overload below with no type filter: every appliance of the property is
		/// returned, in database order.
		/// </summary>
		public ArrayList SelectMultipleAppliance(int PropertyCode, SQLServer server)
		{
			ArrayList appliances = new ArrayList();
			// The property code is an int, so concatenating it cannot bring quotes or other SQL
			// into the statement.
			string sqlCmd = "select [ApplianceCode],[PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] from [Surveys - Appliances] where [PropertyCode] = "+ PropertyCode ;

			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				for(int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					appliances.Add(this.DataRowToAppliance(myRow));
				}

				return appliances;
			}
			catch (Exception e )
			{				
				throw new DataAccessException(sqlCmd, e);				
			}
		}		
		#endregion

		#region Methods For Create/Update/Delete/Select
		
		public ArrayList SelectMultipleAppliance(int PropertyCode, string ApplianceType , SQLServer server)
		{
			ArrayList appliances = new ArrayList();
			string sqlCmd = "select [ApplianceCode],[PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] from [Surveys - Appliances] where [PropertyCode] = "+ PropertyCode ;
            
			// A blank or whitespace-only type means no filter; for example "  " returns every
			// appliance of the property, while "Cooker" adds a clause matching that type exactly.
			if (ApplianceType.Trim().Length > 0 )
			{
				// The type is escaped by SafeSqlLiteral and wrapped in single quotes here, so
				// callers pass the plain value without quotes of their own.
				sqlCmd += " and ApplianceType =  '" + SqlHelpers.SafeSqlLiteral(ApplianceType) + "'" ;
			}
			// The terminator is added after the optional filter, so any further condition must be
			// appended before this line or it would follow the semicolon.
			sqlCmd += ";";

			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				for(int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					appliances.Add(this.DataRowToAppliance(myRow));
				}

				return appliances;
			}
			catch (Exception e )
			{				
				throw new DataAccessException(sqlCmd, e);				
			}
		}

		/// <summary>
		/// Looks up a single appliance by its ApplianceCode on the given server.
		/// </summary>
		public Appliance SelectAppliance(int ApplianceCode , SQLServer server)
		{
			string sqlCmd = "select [ApplianceCode],[PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] from [Surveys - Appliances] where [ApplianceCode] = " + ApplianceCode + ";";
			try
			{
			DataRow myrow = server.GetDataRow(sqlCmd);
			// GetDataRow's null for no match is returned as null instead of being mapped, so
			// DataRowToAppliance is never handed a null row.
			if (myrow == null)
            {
                return null;
            }
			return DataRowToAppliance(myrow);
			}catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}			
		}
		
		/// <summary>
		/// Reports whether the property already has an appliance with this exact ApplianceID; one
		/// or more matches give true, so duplicate rows are not told apart from a single one.
		/// </summary>
		public bool ApplianceAlreadyExists(int PropertyCode, string ApplianceID, SQLServer server)
		{
			// Only ApplianceID is selected because just the row count is used.
			string sqlCmd = "select ";
			sqlCmd += "[ApplianceID]";
			sqlCmd += " from [Surveys - Appliances] where [PropertyCode] = " + PropertyCode; 
			sqlCmd += " and [ApplianceID] = '" + SqlHelpers.SafeSqlLiteral(ApplianceID) + "';"; 

			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				if(myTable.Rows.Count == 0)
				{
					return false;
				}
				return true;
			}
			catch(Exception e)
			{
				throw new DataAccessException(sqlCmd, e);				
			}
		}
		
		/// <summary>
		/// Builds the next ID of the form "&lt;UPRN&gt;-&lt;n&gt;" for a property, where n is one
		/// more than the highest numeric suffix already stored under that prefix.
		/// </summary>
		public string GetUniqueApplianceID(int PropertyCode, SQLServer server)
		{
			// The address comes from AddressDao.SelectAddress, which is called without the server
			// passed in, so that lookup does not run on this method's SQLServer.
			AddressDao addressDao = new AddressDao();
			Address pAddress =  addressDao.SelectAddress(PropertyCode);
			if(pAddress == null)
			{
				// Thrown before the try block, so a missing address surfaces as a plain Exception,
				// not as a DataAccessException.
				throw new Exception("Could not load property address in Appliance_ID_Unit_Return for propertycode " + PropertyCode);
			}
			
			string sqlCmd = "";
			sqlCmd += "Select ApplianceID";
			sqlCmd += " from [Surveys - Appliances] ";
			sqlCmd += "where PropertyCode = " + PropertyCode ;
			// Selects IDs that start with the UPRN. A null UPRN becomes an empty prefix, so every
			// ApplianceID of the property is scanned, and the returned ID then starts with "-"
			// because null concatenates as empty.
			sqlCmd += " and ApplianceID like '"+ SqlHelpers.SafeSqlLiteral(pAddress.UPRN ?? "") +"%' ";
			
			// Starting at 1 means a property with no matching IDs gets suffix 1.
			int count = 1;
			
			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				foreach(DataRow row in myTable.Rows)
				{					
					string idSuffix = (ConvertAdapter.ToString(row["ApplianceID"]));
					// Removes every occurrence of "<UPRN>-" so only the numeric part is left for
					// parsing; for UPRN "100", "100-3" becomes "3".
					idSuffix = idSuffix.Replace(pAddress.UPRN + "-", "").Trim();	
					
					int idNumber = ConvertAdapter.ToInt32(idSuffix);
					// Keeps count at one above the largest suffix seen, whatever the row order;
					// with stored IDs "100-1" and "100-3", count goes 1 to 2 then to 4, so gaps
					// are not reused.
					if(idNumber >= count)
					{
						count = idNumber + 1;
					}					
				}
				// Continuing the example, the result is "100-4"; with no rows it would be "100-1".
				return pAddress.UPRN +"-"+ count.ToString();
			}
			catch(Exception e)
			{
				// Failures while reading rows or converting a suffix are also wrapped here with
				// the SQL text.
				throw new DataAccessException(sqlCmd, e);				
			}			
		}
				
		public DataTable SelectMultipleApplianceType(int PropertyCode , SQLServer server)
		{
			string sqlCmd = "";
			// DISTINCT applies to the whole selected row even with the parentheses, but
			// PropertyCode is fixed by the where clause, so the table holds one row per distinct
			// ApplianceType.
			sqlCmd += "Select  DISTINCT(ApplianceType), PropertyCode";
			sqlCmd += " from [Surveys - Appliances] ";
			sqlCmd += "where PropertyCode = " + PropertyCode;
			
			try
			{				
				return (server.GetDataTable(sqlCmd));
			}
			catch(Exception e)
			{
				throw new DataAccessException(sqlCmd, e);				
			}
		}
		
		/// <summary>
		/// Inserts a new appliance row built from applianceIn on the given server.
		/// </summary>
		public void CreateAppliance(Appliance applianceIn, SQLServer server) 
		{

			// Values are positional: each value must sit at the same place as its column in the
			// list, so a column added or moved in one list must be moved in the other.
			// ApplianceCode is left out, so the database supplies it. ConvertDateSqlString and
			// ConvertBooleanToBit results are placed without quotes added here, and numbers are
			// concatenated as their ToString text.
			string sqlCmd = "insert into [Surveys - Appliances] ([PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] ) values ("+ applianceIn.PropertyCode+  ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceID) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.FuelType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location1) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.BrandName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ModelName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Version) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.SystemType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.FlueType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ValveType) + "' , " + SqlHelpers.ConvertBooleanToBit(applianceIn.TenantAppliance) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.InstalledBy) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.InstalledDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyPeriod) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.WarrantyExpiryDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionTaken) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.NextServiceDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.PhotoFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.CertificateFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServiceComments) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate1) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate2) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate3) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access1) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access2) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access3) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card1) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card2) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card3) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.AccessComments) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired2) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate2) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired3) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate3) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired4) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate4) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired5) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate5) + ", " + applianceIn.ApplianceNumber + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.PhotoPortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.CertificatePortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.WarrantyPortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Updated) + ", " + applianceIn.ServiceCost +", "+ applianceIn.ServiceCost2 +", "+ applianceIn.ServiceCost3 +", "+ applianceIn.ServiceCost4 +", "+ applianceIn.ServiceCost5 +", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate2) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate3) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate4) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate5)  + ")";

			try
			{
				// Execute gives no row count or new key back here; success means only that no
				// exception was raised.
				server.Execute(sqlCmd);
			}
			catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}
			return;
		}


		/// <summary>
		/// Same insert as CreateAppliance, except that ApplianceCode is listed as a column and
		/// written from applianceIn, so the new row carries the code of the object passed in rather
		/// than one the database assigns.
		/// </summary>
		public void CreateApplianceCopy(Appliance applianceIn, SQLServer server) 
		{

			// The ApplianceCode value is second in the values list because it is second in the
			// column list; keep both lists in step when editing.
			string sqlCmd = "insert into [Surveys - Appliances] ([PropertyCode],[ApplianceCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] ) values ("+ applianceIn.PropertyCode+ ", " + applianceIn.ApplianceCode+ ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceID) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.FuelType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location1) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.BrandName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ModelName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.Version) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.SystemType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.FlueType) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ValveType) + "' , " + SqlHelpers.ConvertBooleanToBit(applianceIn.TenantAppliance) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.InstalledBy) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.InstalledDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyPeriod) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.WarrantyExpiryDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionTaken) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.NextServiceDate) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.PhotoFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.CertificateFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyFilename) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServiceComments) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate1) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate2) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate3) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access1) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access2) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access3) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card1) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card2) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card3) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.AccessComments) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber2) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired2) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate2) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber3) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired3) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate3) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber4) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired4) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate4) + ", '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber5) + "' , '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired5) + "' , " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate5) + ", " + applianceIn.ApplianceNumber + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.PhotoPortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.CertificatePortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.WarrantyPortrait) + ", " + SqlHelpers.ConvertBooleanToBit(applianceIn.Updated) + ", " + applianceIn.ServiceCost +", "+ applianceIn.ServiceCost2 +", "+ applianceIn.ServiceCost3 +", "+ applianceIn.ServiceCost4 +", "+ applianceIn.ServiceCost5 +", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate2) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate3) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate4) + ", " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate5)  + ")";

			try
			{
				server.Execute(sqlCmd);
			}
			catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}
			return;
		}


		/// <summary>
		/// Replaces every column of the row whose ApplianceCode equals applianceIn.ApplianceCode
		/// with the values of applianceIn.
		/// </summary>
		public void UpdateAppliance(Appliance applianceIn , SQLServer server) 
		{			
			// ApplianceCode is set to the same value the where clause matches, so the key never
			// changes here. If no row has that code, nothing is updated, and this method does not
			// check how many rows were affected.
			string sqlCmd = "update [Surveys - Appliances] set [ApplianceCode] = " + applianceIn.ApplianceCode + ", [PropertyCode] = " + applianceIn.PropertyCode + ", [ApplianceID] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceID) + "' , [FuelType] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.FuelType) + "' , [Appliance] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceName) + "' , [ApplianceType] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ApplianceType) + "' , [Location1] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location1) + "' , [Location2] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.Location2) + "' , [BrandName] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.BrandName) + "' , [ModelName] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ModelName) + "' , [Version] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.Version) + "' , [SystemType] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.SystemType) + "' , [FlueType] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.FlueType) + "' , [ValveType] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ValveType) + "' , [TenantAppliance] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.TenantAppliance) + ", [InstalledBy] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.InstalledBy) + "' , [InstalledDate] = " + SqlHelpers.ConvertDateSqlString(applianceIn.InstalledDate) + ", [WarrantyPeriod] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyPeriod) + "' , [WarrantyExpiryDate] = " + SqlHelpers.ConvertDateSqlString(applianceIn.WarrantyExpiryDate) + ", [ServicedByCompanyName] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName) + "' , [ServicedByEngineerName] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName) + "' , [ServicedByCertificateNumber] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber) + "' , [ServiceDate] = " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate) + ", [ActionRequired] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired) + "' , [ActionTaken] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionTaken) + "' , [NextServiceDate] = " + SqlHelpers.ConvertDateSqlString(applianceIn.NextServiceDate) + ", [PhotoFilename] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.PhotoFilename) + "' , [CertificateFilename] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.CertificateFilename) + "' , [WarrantyFilename] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.WarrantyFilename) + "' , [ServiceComments] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServiceComments) + "' , [LetterDate1] = " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate1) + ", [LetterDate2] = " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate2) + ", [LetterDate3] = " + SqlHelpers.ConvertDateSqlString(applianceIn.LetterDate3) + ", [Access1] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access1) + ", [Access2] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access2) + ", [Access3] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Access3) + ", [Card1] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card1) + ", [Card2] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card2) + ", [Card3] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Card3) + ", [AccessComments] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.AccessComments) + "' , [ServicedByCompanyName2] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName2) + "' , [ServicedByEngineerName2] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName2) + "' , [ServicedByCertificateNumber2] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber2) + "' , [ActionRequired2] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired2) + "' , [ServiceDate2] = " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate2) + ", [ServicedByCompanyName3] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName3) + "' , [ServicedByEngineerName3] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName3) + "' , [ServicedByCertificateNumber3] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber3) + "' , [ActionRequired3] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired3) + "' , [ServiceDate3] = " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate3) + ", [ServicedByCompanyName4] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName4) + "' , [ServicedByEngineerName4] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName4) + "' , [ServicedByCertificateNumber4] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber4) + "' , [ActionRequired4] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired4) + "' , [ServiceDate4] = " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate4) + ", [ServicedByCompanyName5] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCompanyName5) + "' , [ServicedByEngineerName5] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByEngineerName5) + "' , [ServicedByCertificateNumber5] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ServicedByCertificateNumber5) + "' , [ActionRequired5] = '" + SqlHelpers.SafeSqlLiteral(applianceIn.ActionRequired5) + "' , [ServiceDate5] = " + SqlHelpers.ConvertDateSqlString(applianceIn.ServiceDate5) + ", [ApplianceNumber] = " + applianceIn.ApplianceNumber + ", [PhotoPortrait] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.PhotoPortrait) + ", [CertificatePortrait] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.CertificatePortrait) + ", [WarrantyPortrait] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.WarrantyPortrait) + ", [Updated] = " + SqlHelpers.ConvertBooleanToBit(applianceIn.Updated) + ", [ServiceCost] = " + applianceIn.ServiceCost +", [ServiceCost2] = "+ applianceIn.ServiceCost2 +", [ServiceCost3] = "+ applianceIn.ServiceCost3 +", [ServiceCost4] = "+ applianceIn.ServiceCost4 +", [ServiceCost5] = "+ applianceIn.ServiceCost5 + ", [AppointmentDate] = " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate) + ", [AppointmentDate2] = " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate2) + ", [AppointmentDate3] = " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate3) + ", [AppointmentDate4] = " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate4) + ", [AppointmentDate5] = " + SqlHelpers.ConvertDateSqlString(applianceIn.AppointmentDate5) + " where [ApplianceCode] = " + applianceIn.ApplianceCode + ";";
			try
			{
				server.Execute(sqlCmd);
            }
			catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}			
			return;
		}

		public void DeleteAppliance(int ApplianceCode , SQLServer server) 
		{			
			// Removes at most the rows with this code; a code that matches no row raises no error
			// here.
			string sqlCmd = "delete from [Surveys - Appliances] where [ApplianceCode] = " + ApplianceCode + ";";
			try
			{
				server.Execute(sqlCmd);
			}
			catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}			
			return;
		}
		#endregion
		

		#region Utility Methods
		
		/// <summary>
		/// Builds an Appliance from one row by looking every column up by name, so a row missing
		/// any of these columns cannot be mapped. The stored [Appliance] column fills
		/// ApplianceName; each value passes through a ConvertAdapter method chosen by the
		/// property's kind (text, int, flag, nullable date or double).
		/// </summary>
		public Appliance DataRowToAppliance(DataRow myRow)
		{
			return new Appliance
				{
					ApplianceCode = ConvertAdapter.ToInt32(myRow["ApplianceCode"]),
						PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]),
						ApplianceID = ConvertAdapter.ToString(myRow["ApplianceID"]),
						FuelType = ConvertAdapter.ToString(myRow["FuelType"]),
						ApplianceName = ConvertAdapter.ToString(myRow["Appliance"]),
						ApplianceType = ConvertAdapter.ToString(myRow["ApplianceType"]),
						Location1 = ConvertAdapter.ToString(myRow["Location1"]),
						Location2 = ConvertAdapter.ToString(myRow["Location2"]),
						BrandName = ConvertAdapter.ToString(myRow["BrandName"]),
						ModelName = ConvertAdapter.ToString(myRow["ModelName"]),
						Version = ConvertAdapter.ToString(myRow["Version"]),
						SystemType = ConvertAdapter.ToString(myRow["SystemType"]),
						FlueType = ConvertAdapter.ToString(myRow["FlueType"]),
						ValveType = ConvertAdapter.ToString(myRow["ValveType"]),
						TenantAppliance = ConvertAdapter.ToBoolean(myRow["TenantAppliance"]),
						InstalledBy = ConvertAdapter.ToString(myRow["InstalledBy"]),
						InstalledDate = ConvertAdapter.ToNullableDateTime(myRow["InstalledDate"]),
						WarrantyPeriod = ConvertAdapter.ToString(myRow["WarrantyPeriod"]),
						WarrantyExpiryDate = ConvertAdapter.ToNullableDateTime(myRow["WarrantyExpiryDate"]),
						ServicedByCompanyName = ConvertAdapter.ToString(myRow["ServicedByCompanyName"]),
						ServicedByEngineerName = ConvertAdapter.ToString(myRow["ServicedByEngineerName"]),
						ServicedByCertificateNumber = ConvertAdapter.ToString(myRow["ServicedByCertificateNumber"]),
						ServiceDate = ConvertAdapter.ToNullableDateTime(myRow["ServiceDate"]),
						ActionRequired = ConvertAdapter.ToString(myRow["ActionRequired"]),
						ActionTaken = ConvertAdapter.ToString(myRow["ActionTaken"]),
						NextServiceDate = ConvertAdapter.ToNullableDateTime(myRow["NextServiceDate"]),
						PhotoFilename = ConvertAdapter.ToString(myRow["PhotoFilename"]),
						CertificateFilename = ConvertAdapter.ToString(myRow["CertificateFilename"]),
						WarrantyFilename = ConvertAdapter.ToString(myRow["WarrantyFilename"]),
						ServiceComments = ConvertAdapter.ToString(myRow["ServiceComments"]),
						LetterDate1 = ConvertAdapter.ToNullableDateTime(myRow["LetterDate1"]),
						LetterDate2 = ConvertAdapter.ToNullableDateTime(myRow["LetterDate2"]),
						LetterDate3 = ConvertAdapter.ToNullableDateTime(myRow["LetterDate3"]),
						Access1 = ConvertAdapter.ToBoolean(myRow["Access1"]),
						Access2 = ConvertAdapter.ToBoolean(myRow["Access2"]),
						Access3 = ConvertAdapter.ToBoolean(myRow["Access3"]),
						Card1 = ConvertAdapter.ToBoolean(myRow["Card1"]),
						Card2 = ConvertAdapter.ToBoolean(myRow["Card2"]),
						Card3 = ConvertAdapter.ToBoolean(myRow["Card3"]),
						AccessComments = ConvertAdapter.ToString(myRow["AccessComments"]),
						ServicedByCompanyName2 = ConvertAdapter.ToString(myRow["ServicedByCompanyName2"]),
						ServicedByEngineerName2 = ConvertAdapter.ToString(myRow["ServicedByEngineerName2"]),
						ServicedByCertificateNumber2 = ConvertAdapter.ToString(myRow["ServicedByCertificateNumber2"]),
						ActionRequired2 = ConvertAdapter.ToString(myRow["ActionRequired2"]),
						ServiceDate2 = ConvertAdapter.ToNullableDateTime(myRow["ServiceDate2"]),
						ServicedByCompanyName3 = ConvertAdapter.ToString(myRow["ServicedByCompanyName3"]),
						ServicedByEngineerName3 = ConvertAdapter.ToString(myRow["ServicedByEngineerName3"]),
						ServicedByCertificateNumber3 = ConvertAdapter.ToString(myRow["ServicedByCertificateNumber3"]),
						ActionRequired3 = ConvertAdapter.ToString(myRow["ActionRequired3"]),
						ServiceDate3 = ConvertAdapter.ToNullableDateTime(myRow["ServiceDate3"]),
						ServicedByCompanyName4 = ConvertAdapter.ToString(myRow["ServicedByCompanyName4"]),
						ServicedByEngineerName4 = ConvertAdapter.ToString(myRow["ServicedByEngineerName4"]),
						ServicedByCertificateNumber4 = ConvertAdapter.ToString(myRow["ServicedByCertificateNumber4"]),
						ActionRequired4 = ConvertAdapter.ToString(myRow["ActionRequired4"]),
						ServiceDate4 = ConvertAdapter.ToNullableDateTime(myRow["ServiceDate4"]),
						ServicedByCompanyName5 = ConvertAdapter.ToString(myRow["ServicedByCompanyName5"]),
						ServicedByEngineerName5 = ConvertAdapter.ToString(myRow["ServicedByEngineerName5"]),
						ServicedByCertificateNumber5 = ConvertAdapter.ToString(myRow["ServicedByCertificateNumber5"]),
						ActionRequired5 = ConvertAdapter.ToString(myRow["ActionRequired5"]),
						ServiceDate5 = ConvertAdapter.ToNullableDateTime(myRow["ServiceDate5"]),
						ApplianceNumber = ConvertAdapter.ToInt32(myRow["ApplianceNumber"]),
						PhotoPortrait = ConvertAdapter.ToBoolean(myRow["PhotoPortrait"]),
						CertificatePortrait = ConvertAdapter.ToBoolean(myRow["CertificatePortrait"]),
						WarrantyPortrait = ConvertAdapter.ToBoolean(myRow["WarrantyPortrait"]),
						Updated = ConvertAdapter.ToBoolean(myRow["Updated"]),
						AppointmentDate = ConvertAdapter.ToNullableDateTime(myRow["AppointmentDate"]),
						AppointmentDate2 = ConvertAdapter.ToNullableDateTime(myRow["AppointmentDate2"]),
						AppointmentDate3 = ConvertAdapter.ToNullableDateTime(myRow["AppointmentDate3"]),
						AppointmentDate4 = ConvertAdapter.ToNullableDateTime(myRow["AppointmentDate4"]),
						AppointmentDate5 = ConvertAdapter.ToNullableDateTime(myRow["AppointmentDate5"]),
                        ServiceCost = ConvertAdapter.ToDouble(myRow["ServiceCost"]),
                        ServiceCost2 = ConvertAdapter.ToDouble(myRow["ServiceCost2"]),
                        ServiceCost3 = ConvertAdapter.ToDouble(myRow["ServiceCost3"]),
                        ServiceCost4 = ConvertAdapter.ToDouble(myRow["ServiceCost4"]),
                        ServiceCost5 = ConvertAdapter.ToDouble(myRow["ServiceCost5"]),
				};
		}

		/// <summary>
		/// Turns a free-form comma-separated list into digits-only integers for an IN clause. For
		/// example " 12, '34',abc,,56 " gives "12,34,56": "abc" and the empty entry do not parse
		/// and are dropped. Duplicates are kept, and a null input gives "".
		/// </summary>
		private static string SafePropertyCodeList(string PropertyCodes)
		{
			List<string> codes = new List<string>();
			if (PropertyCodes != null)
			{
				foreach (string part in PropertyCodes.Split(','))
				{
					int code;
					// Whitespace is trimmed before the single quotes, so a quoted entry with
					// spaces outside the quotes such as " '34' " still parses; spaces inside the
					// quotes are left for int.TryParse to handle.
					if (int.TryParse(part.Trim().Trim('\''), out code))
					{
						// Re-emitting the parsed number rather than the input text normalises it,
						// so "007" becomes "7" and nothing but the integer reaches the SQL.
						codes.Add(code.ToString());
					}
				}
			}
			// An empty list joins to "", which SelectAppliancesIn treats as "no properties" and
			// answers with an empty result instead of running "in ()".
			return string.Join(",", codes.ToArray());
		}
		
		#endregion

		#region Methods Required Support For ImportApplianceFromProperty


		/// <summary>
		/// Finds one appliance by property and ApplianceID, returning null when neither matches, as
		/// the by-code lookup does.
		/// </summary>
		public Appliance SelectAppliance(int PropertyCode, string ApplianceID, SQLServer server)
		{
			string sqlCmd = "select [ApplianceCode],[PropertyCode],[ApplianceID],[FuelType],[Appliance],[ApplianceType],[Location1],[Location2],[BrandName],[ModelName],[Version],[SystemType],[FlueType],[ValveType],[TenantAppliance],[InstalledBy],[InstalledDate],[WarrantyPeriod],[WarrantyExpiryDate],[ServicedByCompanyName],[ServicedByEngineerName],[ServicedByCertificateNumber],[ServiceDate],[ActionRequired],[ActionTaken],[NextServiceDate],[PhotoFilename],[CertificateFilename],[WarrantyFilename],[ServiceComments],[LetterDate1],[LetterDate2],[LetterDate3],[Access1],[Access2],[Access3],[Card1],[Card2],[Card3],[AccessComments],[ServicedByCompanyName2],[ServicedByEngineerName2],[ServicedByCertificateNumber2],[ActionRequired2],[ServiceDate2],[ServicedByCompanyName3],[ServicedByEngineerName3],[ServicedByCertificateNumber3],[ActionRequired3],[ServiceDate3],[ServicedByCompanyName4],[ServicedByEngineerName4],[ServicedByCertificateNumber4],[ActionRequired4],[ServiceDate4],[ServicedByCompanyName5],[ServicedByEngineerName5],[ServicedByCertificateNumber5],[ActionRequired5],[ServiceDate5],[ApplianceNumber],[PhotoPortrait],[CertificatePortrait],[WarrantyPortrait],[Updated], [ServiceCost],[ServiceCost2],[ServiceCost3],[ServiceCost4],[ServiceCost5],[AppointmentDate], [AppointmentDate2], [AppointmentDate3], [AppointmentDate4], [AppointmentDate5] from [Surveys - Appliances] where [PropertyCode] = "+ PropertyCode +" and [ApplianceID] = '" + SqlHelpers.SafeSqlLiteral(ApplianceID) + "';";
            
			try
			{
				DataRow myrow = server.GetDataRow(sqlCmd);
				if (myrow == null)
				{
					return null;
				}
				return DataRowToAppliance(myrow);
			}
			catch(Exception e)
			{				
				throw new DataAccessException(sqlCmd, e);				
			}			
		}
		
		/// <summary>
		/// Gives the next ApplianceNumber for a property: the largest stored number plus one, or 1
		/// when the property has none.
		/// </summary>
		public int GetApplianceNumber(int PropertyCode, SQLServer server)
		{
			// MAX over no rows still yields one row whose value is NULL, which is what the
			// empty-string test below relies on.
			string sqlCmd = "select MAX([ApplianceNumber]) from [Surveys - Appliances] where [PropertyCode] = " + PropertyCode ;
			
			string temp;
			try
			{
				// Reads the single aggregate value by position, since the MAX column has no name.
				temp = ConvertAdapter.ToString(server.GetDataRow(sqlCmd)[0]);
				if(string.IsNullOrEmpty(temp))
				{
					// No stored numbers, so numbering starts at 1.
					return 1;
				}
				// With a stored maximum of 4 this returns 5.
				return ConvertAdapter.ToInt32(temp) + 1;
			}
			catch(Exception e)
			{
				// Unlike the other methods here, the exception is rethrown as is and not wrapped
				// in DataAccessException, so callers do not get the SQL text with it.
				throw e;
			}			
		}
		#endregion
	}//*End of Class
}//*End of NameSpace

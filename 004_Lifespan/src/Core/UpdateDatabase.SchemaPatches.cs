/*
 * Brings an existing SQL Server database up to the columns, tables and lookup rows the application
 * expects, with one patch method per change and every call going through the SQLServer instance
 * passed in. Each schema patch first probes the database, through IsValidFieldName for a column or
 * DoesTableExist for a table, and runs its DDL only when that probe shows the change is missing,
 * so a second call leaves the database as it is. Lookup patches instead test for a sentinel row
 * before inserting. Some patches rely on others having run first: the cyclical data table needs
 * the contractors table, the UserName column needs the custom filters table, and the data tracker
 * conversion needs the two new History Data columns.
 */
using System;
using System.Data;
using Lifespan.Common;

namespace Lifespan.Core 
{
	internal partial class UpdateDatabase
	{
		#region classification fields 
		
		/// <summary>
		/// Adds the classification columns R1_1Class to R7_9Class to the WHQS survey table in one
		/// ALTER statement: groups of 10, 17, 10, 11, 1, 8 and 9, giving 66 varchar(50) columns.
		/// </summary>
		private void CreateWhqsClassificationFields(SQLServer server)
		{
			// Only R1_1Class is probed, so if it already exists the whole batch is skipped, even
			// when some later column is absent.
			if (!IsValidFieldName("R1_1Class","Surveys - WHQS", server))
			{
                String sql = @"alter table [Surveys - WHQS] add
	                         R1_1Class varchar(50), 
                             R1_2Class varchar(50), 
                             R1_3Class varchar(50), 
                             R1_4Class varchar(50), 
                             R1_5Class varchar(50), 
                             R1_6Class varchar(50), 
                             R1_7Class varchar(50), 
                             R1_8Class varchar(50), 
                             R1_9Class varchar(50), 
                             R1_10Class varchar(50), 
                             R2_1Class varchar(50), 
                             R2_2Class varchar(50), 
                             R2_3Class varchar(50), 
                             R2_4Class varchar(50), 
                             R2_5Class varchar(50), 
                             R2_6Class varchar(50), 
                             R2_7Class varchar(50), 
                             R2_8Class varchar(50), 
                             R2_9Class varchar(50), 
                             R2_10Class varchar(50), 
                             R2_11Class varchar(50), 
                             R2_12Class varchar(50), 
                             R2_13Class varchar(50), 
                             R2_14Class varchar(50), 
                             R2_15Class varchar(50), 
                             R2_16Class varchar(50), 
                             R2_17Class varchar(50), 
                             R3_1Class varchar(50), 
                             R3_2Class varchar(50), 
                             R3_3Class varchar(50), 
                             R3_4Class varchar(50), 
                             R3_5Class varchar(50), 
                             R3_6Class varchar(50), 
                             R3_7Class varchar(50), 
                             R3_8Class varchar(50), 
                             R3_9Class varchar(50), 
                             R3_10Class varchar(50), 
                             R4_1Class varchar(50), 
                             R4_2Class varchar(50), 
                             R4_3Class varchar(50), 
                             R4_4Class varchar(50), 
                             R4_5Class varchar(50), 
                             R4_6Class varchar(50), 
                             R4_7Class varchar(50), 
                             R4_8Class varchar(50), 
                             R4_9Class varchar(50), 
                             R4_10Class varchar(50), 
                             R4_11Class varchar(50), 
                             R5_1Class varchar(50), 
                             R6_1Class varchar(50), 
                             R6_2Class varchar(50), 
                             R6_3Class varchar(50), 
                             R6_4Class varchar(50), 
                             R6_5Class varchar(50), 
                             R6_6Class varchar(50), 
                             R6_7Class varchar(50), 
                             R6_8Class varchar(50), 
                             R7_1Class varchar(50), 
                             R7_2Class varchar(50), 
                             R7_3Class varchar(50), 
                             R7_4Class varchar(50), 
                             R7_5Class varchar(50), 
                             R7_6Class varchar(50), 
                             R7_7Class varchar(50), 
                             R7_8Class varchar(50), 
                             R7_9Class varchar(50);";            
			    // SQL Server runs a multi-column ADD as one statement, so either all the columns
			    // are added or none are.
			    server.Execute(sql);
			}
		}
		#endregion 

		#region custom reports

        /// <summary>
        /// Creates the store for saved custom report definitions, with the layout held in
        /// ReportDesignXml and CustomReportCode numbered by the server from 1.
        /// </summary>
        private void CreateCustomReportsTable(SQLServer server)
        {
            // The check is by table name only, so an existing table of that name with a different
            // layout is left untouched.
            if (!DoesTableExist("Custom Reports", server))
            {
                String sql = 
                @"CREATE TABLE [Custom Reports](
	[CustomReportCode] [int] IDENTITY(1,1) NOT NULL,
	[ReportType] [varchar](50) NULL,
	[ReportName] [varchar](150) NULL,
	[PreparedFor] [varchar](150) NULL,
	[PreparedBy] [varchar](150) NULL,
	[Purpose] [varchar](150) NULL,
	[DateCreated] [datetime] NULL,
	[DateLastRevised] [datetime] NULL,
	[ReportDesignXml] [text] NULL
) ON [PRIMARY]";

                server.Execute(sql);

            }

        }
		#endregion 

		#region Cost field

		/// <summary>
		/// Adds five nullable float cost columns, ServiceCost to ServiceCost5, to the appliance
		/// survey table; existing rows read NULL in each.
		/// </summary>
		private void CreateApplianceCostFields(SQLServer server)
		{
			// ServiceCost is the only column probed, so the batch runs only when that first column
			// is absent.
			if (!IsValidFieldName("ServiceCost","Surveys - Appliances", server))
			{
                String sql =
                @"alter table [Surveys - Appliances] add 
    [ServiceCost] float null,
    [ServiceCost2] float null,
    [ServiceCost3] float null,
    [ServiceCost4] float null,
    [ServiceCost5] float null";

				server.Execute(sql);
			}
		}
	
		/// <summary>
		/// Adds a single nullable float Cost column to specialist surveys, guarded on that same
		/// column.
		/// </summary>
		private void CreateSpecialistCostField(SQLServer server)
		{
			if (!IsValidFieldName("Cost", "Surveys - Specialist Surveys", server))
			{
                String sql =
                @"alter table [Surveys - Specialist Surveys] add Cost float null";

                server.Execute(sql);
			}
		}

		#endregion

		#region fire consultant
		/// <summary>
		/// Adds a nullable ConsultantName of up to 100 characters to fire assessments; existing
		/// rows read NULL until it is set.
		/// </summary>
		private void CreateFireConsultantField(SQLServer server)
		{
			if (!IsValidFieldName("ConsultantName", "Surveys - Fire - Assessments", server))
			{
				String sql = "alter table [Surveys - Fire - Assessments] add ConsultantName varchar(100) null";
				server.Execute(sql);
			}
		}
		#endregion

		#region GetAside/CDM/blocks pemmisioned database patch
		
		/// <summary>
		/// Ensures the asbestos material lookup holds an 'Asbestos type' entry whose short
		/// description is 'Chrysotile, Amosite and Crocidolite'.
		/// </summary>
		private void CreateNewAsbestosType(SQLServer server)
        {
            // Name and ShortDescription must both match, so a row with that short description
            // under another Name does not count, and a new row is still inserted.
            System.Data.DataRow r = server.GetDataRow(@"
select [ShortDescription] 
from [Lookup - Asbestos - Material]
where [Name] = 'Asbestos type' and
[ShortDescription] = 'Chrysotile, Amosite and Crocidolite'");
            // A null row is taken to mean no match, and that is the only case that triggers the
            // insert.
            if (r == null)
            {
                // Code is not listed in this insert, unlike the 'No access presumed' insert
                // further down, which computes Code itself as the maximum plus one; both costs are
                // zero.
                String sql = @"
INSERT INTO [Lookup - Asbestos - Material]
           ([DescriptionOrder],
           [LongDescription],
           [MaximumCost],
           [MinimumCost],
           [Name],
           [NameOrder],
           [Score],
           [ShortDescription],
           [UOM])
     VALUES
           (6,
           null,
           0,
           0,
           'Asbestos type',
           4,
           3,
           'Chrysotile, Amosite and Crocidolite',
           'Not Applicable');";
                server.Execute(sql);
            } 
        }

        /// <summary>
        /// Adds 'No Access' to the asbestos action lookup as active (1) with Order 10, unless a row
        /// with that exact description already exists.
        /// </summary>
        private void CreateNewAsbestosAction(SQLServer server)
        {
            System.Data.DataRow r = server.GetDataRow(@"
select [Description] 
from [Lookup - Asbestos - Action]
where [Description] = 'No Access'");
            if (r == null)
            {
                String sql = @"
INSERT INTO [Lookup - Asbestos - Action]
           ([Active]
           ,[Description]
           ,[Order])
     VALUES
           (1
           ,'No Access'
           ,10);";
                server.Execute(sql);
            }
        }
		#endregion GetAside/CDM/blocks pemmisioned database patch

		#region Asbestos Fields
		/// <summary>
		/// Patch the asbestos lookup tables values with new records.
		/// </summary>
		private void UpdateAsbestosOptions(SQLServer server)
        {
            
            // Each of the four blocks below tests for one sentinel description and adds its rows
            // only when that sentinel is missing, so once every sentinel is present a rerun
            // changes nothing.
            DataTable ds;

            ds = server.GetDataTable("select Description from [Lookup - Asbestos - Location1] where [Description] = 'Not Applicable'");
            if (ds.Rows.Count == 0)
            {
                // The new row goes after the current last entry: with a highest Order of 7, 'Not
                // Applicable' gets Order 8. The value is an int built in code, so concatenating it
                // into the SQL needs no quoting.
                ds = server.GetDataTable("select max([Order]) from [Lookup - Asbestos - Location1]");
                int v = ConvertAdapter.ToInt32(ds.Rows[0][0]) + 1;
                server.Execute("insert into [Lookup - Asbestos - Location1] (Description, [Order]) values ('Not Applicable', " + v + ")");
            }

            // 'Lounge' is the sentinel for the Location2 list; its absence is taken to mean the
            // older list is still in place.
            ds = server.GetDataTable("select Description from [Lookup - Asbestos - Location2] where [Description] = 'Lounge'");
            if (ds.Rows.Count == 0)
            {
                // Every existing Location2 row is deleted first, so entries not in the list below
                // are lost, and the table is rebuilt with these 18 descriptions in Order 1 to 18.
                server.Execute("delete from [Lookup - Asbestos - Location2]");

                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Kitchen', " + 1 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Lounge', " + 2 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Bathroom', " + 3 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('WC', " + 4 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Dining Room', " + 5 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Airing Cupboard', " + 6 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Store Cupboard', " + 7 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Bedroom', " + 8 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Roof Space', " + 9 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Service Riser', " + 10 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Plant Room', " + 11 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Stairwell', " + 12 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Electrical Cupboard', " + 13 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Corridor', " + 14 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Hallway', " + 15 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Sluice Room', " + 16 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Office', " + 17 + ")");
                server.Execute("insert into [Lookup - Asbestos - Location2] (Description, [Order]) values ('Not Applicable', " + 18 + ")");
            }

            // 'No Suspect Material' is the only sentinel checked for this block; the other three
            // elements are not tested on their own, so if it exists none of them is added.
            ds = server.GetDataTable("select Description from [Lookup - Asbestos - Element] where [Description] = 'No Suspect Material'");
            if (ds.Rows.Count == 0)
            {
                // The four new elements take consecutive Order values after the current highest: a
                // maximum of 20 gives 21, 22, 23 and 24, with the sentinel first.
                ds = server.GetDataTable("select max([Order]) from [Lookup - Asbestos - Element]");
                int inc = ConvertAdapter.ToInt32(ds.Rows[0][0]) + 1;

                server.Execute("insert into [Lookup - Asbestos - Element] (Description, [Order]) values ('No Suspect Material', " + inc + ")");
                server.Execute("insert into [Lookup - Asbestos - Element] (Description, [Order]) values ('Soffit Board', " + (inc + 1) + ")");
                server.Execute("insert into [Lookup - Asbestos - Element] (Description, [Order]) values ('Door Panel', " + (inc + 2) + ")");
                server.Execute("insert into [Lookup - Asbestos - Element] (Description, [Order]) values ('Cupboard Lining', " + (inc + 3) + ")");
            }
            // Here the new row's Code is supplied explicitly as one above the highest existing
            // Code, so a maximum of 40 gives 41, while DescriptionOrder and NameOrder are both 1.
            ds = server.GetDataTable("select [ShortDescription] from [Lookup - Asbestos - Material] where [ShortDescription] = 'No access presumed'");
            if (ds.Rows.Count == 0)
            {
                ds = server.GetDataTable("select max([Code]) from [Lookup - Asbestos - Material]");
                int inc = ConvertAdapter.ToInt32(ds.Rows[0][0]) + 1;
                server.Execute("INSERT INTO [Lookup - Asbestos - Material] ([Code], [DescriptionOrder], [LongDescription], [MaximumCost], [MinimumCost], [Name], [NameOrder], [Score], [ShortDescription], [UOM])\r\nVALUES (" + inc + ",1,NULL,0,0,'Product Type (or debris from product)',1,0,'No access presumed','Not Applicable')");
            }
        }
		#endregion

		#region Address fields
		/// <summary>
		/// Widens Address1 and Address2 to nvarchar(100) in both the property survey table and the
		/// transmission log properties table, so both tables end up with the same column types.
		/// </summary>
		private void AlterAddressFieldLengths(SQLServer server)
		{
			// There is no guard, so these statements run on every call; applying the same type
			// again leaves the column as it was. SQL Server rejects the change if any stored
			// address is longer than 100 characters.
			String sql = "ALTER TABLE [Surveys - Properties]\r\nALTER COLUMN [Address1] nvarchar(100);\r\nALTER TABLE [Surveys - Properties]\r\nALTER COLUMN [Address2] nvarchar(100);";
			server.Execute(sql);
			sql = "ALTER TABLE [Transmission Log - Properties]\r\nALTER COLUMN [Address1] nvarchar(100);\r\nALTER TABLE [Transmission Log - Properties]\r\nALTER COLUMN [Address2] nvarchar(100);";
			server.Execute(sql);
		}


		#endregion

		#region Property Notes
		/// <summary>
		/// Adds an unbounded text column for free-form notes on each property, guarded on that
		/// column's name.
		/// </summary>
		private void CreatePropertyNotesField(SQLServer server)
		{
			if (!IsValidFieldName("PropertyNotes", "Surveys - Properties", server))
			{
				server.Execute("alter table [Surveys - Properties] add [PropertyNotes] text");
			}
		}
		#endregion

		#region user settings
		/// <summary>
		/// Creates a per-user name and value store keyed by FK_Code, which is the Code of a row in
		/// User Accounts.
		/// </summary>
		private void CreateUserSettingsTable(SQLServer server)
		{
			// User Settings FK, Name, Value
			if (!DoesTableExist("User Settings", server))
			{
				// The foreign key needs User Accounts and its Code column to exist first. Its
				// cascade rules carry a change to an account's Code over to that account's
				// settings, and deleting the account deletes them.
				String sql = @"
CREATE TABLE [User Settings] 
( 
	[FK_Code] [int] NOT NULL,
	[Name] [varchar](100) NOT NULL, 
	[Value] [varchar](1000) NULL 
)  ON [PRIMARY];

ALTER TABLE [User Settings]  WITH CHECK ADD  CONSTRAINT [FK_User Settings_User Accounts] FOREIGN KEY([FK_Code])
REFERENCES [User Accounts] ([Code])
ON UPDATE CASCADE
ON DELETE CASCADE;";
				server.Execute(sql);
			}					
		}
		#endregion

		#region Data tracker updates

		#region New fields
		/// <summary>
		/// Adds DataBeforeChange and DataAfterChange, each varchar(8000), to History Data; they
		/// must exist before AlterDataTrackerTextFields copies the old values into them.
		/// </summary>
		public void AddNewDataTrackerFields(SQLServer server)
		{
			if (!IsValidFieldName("DataAfterChange", "History Data", server))
			{
				server.Execute(@"
alter table [History Data]
add [DataBeforeChange] varchar(8000);

alter table [History Data]
add [DataAfterChange] varchar(8000);");
			}
		}
		#endregion

		#region Alter text fields
		/// <summary>
		/// Moves history values from the OldData and NewData columns into DataBeforeChange and
		/// DataAfterChange, then removes the old columns.
		/// </summary>
		public void AlterDataTrackerTextFields(SQLServer server)
		{
			// The presence of OldData marks the conversion as pending; once it is dropped below,
			// later calls skip the whole block, so the move happens only once.
			if (IsValidFieldName("OldData", "History Data", server))
			{
				// The modal box blocks until the user clicks OK, so the update does not start
				// before the warning is acknowledged, and the caller must be on a thread that can
				// show a window.
				System.Windows.Forms.MessageBox.Show("The Data Tracker Log must be rebuilt before using this report for the first time.  Please be patient as this may take several minutes."
					,"Custom Report Initialisation"
					, System.Windows.Forms.MessageBoxButtons.OK
					, System.Windows.Forms.MessageBoxIcon.Asterisk);

				// Only characters 1 to 4000 of each old value are copied: a 6000-character entry
				// keeps its first 4000, and the rest is gone once the old columns are dropped.
				server.Execute(@"
update [History Data]
set [DataBeforeChange] = substring(OldData,1, 4000),
[DataAfterChange] = substring(NewData,1, 4000);");
				
				// The drop must come after the copy; in the other order the old values would be
				// removed before they were saved.
				server.Execute(@"
alter table [History Data]
drop column OldData;

alter table [History Data]
drop column NewData;");
			}

		}

		#endregion

		#endregion

		#region Cost Models
		/// <summary>
		/// Creates the table of saved cost model designs under the dbo schema, with ModelCode as an
		/// identity from 1 and as the clustered primary key.
		/// </summary>
		private void CreateCostModelsTable(SQLServer server)
		{
            if (!DoesTableExist("Cost Models", server))
            {
                String sql = @"
CREATE TABLE [dbo].[Cost Models](
	[ModelCode] [int] IDENTITY(1,1) NOT NULL,
	[ModelName] [varchar](150) NULL,
	[PreparedFor] [varchar](150) NULL,
	[PreparedBy] [varchar](150) NULL,
	[Purpose] [varchar](150) NULL,
	[DateCreated] [datetime] NULL,
	[DateLastRevised] [datetime] NULL,
	[DesignXml] [text] NULL,
 CONSTRAINT [PK_Cost Models] PRIMARY KEY CLUSTERED 
(
	[ModelCode] ASC
)
) ;";
                server.Execute(sql);
            }					
		
		}
		#endregion

		#region Custom Filters Models
		/// <summary>
		/// Creates the table of saved filter designs held as XML and keyed by an identity
		/// CustomFilterCode; AddNewUserNameFieldToCustomFilters alters this table, so this must run
		/// first.
		/// </summary>
		private void CreateCustomFiltersTable(SQLServer server)
		{
			if (!DoesTableExist("Custom Filters", server))
			{
				String sql = @"
CREATE TABLE [Custom Filters](
	[CustomFilterCode] [int] IDENTITY(1,1) NOT NULL,
	[Name] [varchar](150) NULL,
	[FilterDesignXml] [text] NULL,
 CONSTRAINT [PK_Custom Filters] PRIMARY KEY CLUSTERED 
(
	[CustomFilterCode] ASC
)
)
;";
				server.Execute(sql);
			}					
		}

		#endregion

		#region Add new cyclical asset fields to maintenance header table
		/// <summary>
		/// Adds ten nullable asset, contractor, warranty and comment columns to the maintenance
		/// header. Only InstallationDate is probed, and the two contractor IDs are plain ints with
		/// no foreign key.
		/// </summary>
		public void AddPlannedMaintenanceCyclicalAssetFields(SQLServer server)
		{
			if (!IsValidFieldName("InstallationDate", "Surveys - Maintenance - Header", server))
			{
				server.Execute(@"
alter table [Surveys - Maintenance - Header]
add [InstallationDate] [datetime] NULL,
    [CyclicalStartDate] [datetime] NULL,
	[AssetID] [varchar](100) NULL,
	[Description1] [varchar](150) NULL,
	[Description2] [varchar](150) NULL,
	[Reference] [varchar](100) NULL,
	[MaintenanceContractorID] [int] NULL,
	[InstallationContractorID] [int] NULL,
	[WarrantyExpiryDate] [datetime] NULL,
	[Comments] [varchar](2000) NULL;");
			}
		}
		#endregion

		#region Add new cyclical rates fields to rates data table
		/// <summary>
		/// Adds three cyclical rate columns to the rates lookup in three separate ALTER statements;
		/// only RequiresCyclicalMaintenance, the first of them, is probed.
		/// </summary>
		public void AddCyclicalRateFields(SQLServer server)
		{
			if (!IsValidFieldName("RequiresCyclicalMaintenance", "Lookup - Rates Data", server))
			{
				server.Execute(@"
alter table [Lookup - Rates Data]
add [RequiresCyclicalMaintenance] bit;

alter table [Lookup - Rates Data]
add [CyclicalCost] float;

alter table [Lookup - Rates Data]
add [CyclicalFrequency] float;");
			}
		}
		#endregion

		#region Lookup contractors table
		/// <summary>
		/// Creates the contractor lookup with an identity ContractorID; the foreign key in the
		/// cyclical data table points at this table, so it must exist first.
		/// </summary>
		private void CreateLookupContractorsTable(SQLServer server)
		{
			if (!DoesTableExist("Lookup - Contractors", server))
			{
				String sql = @"
CREATE TABLE [Lookup - Contractors] (
	[ContractorID] [int] IDENTITY(1,1) NOT NULL,
	[ContractorName] [varchar](150) NULL,
 CONSTRAINT [PK_Lookup - Contractors] PRIMARY KEY CLUSTERED 
(
	[ContractorID] ASC
) 
)
;";
				server.Execute(sql);
			}					

		}
		#endregion

		#region Cyclical data table
		/// <summary>
		/// Creates the table of scheduled cyclical work, with each row tied to a maintenance header
		/// and a contractor.
		/// </summary>
		private void CreateCyclicalDataTable(SQLServer server)
		{
			if (!DoesTableExist("Surveys - Maintenance - Cyclical Data", server))
			{
				// Both foreign keys cascade, so deleting a maintenance header or a contractor
				// deletes its cyclical rows. ContractorID is NOT NULL, so every row needs an
				// existing contractor.
				String sql = @"
CREATE TABLE [Surveys - Maintenance - Cyclical Data](
	[CyclicalDataCode] [int] IDENTITY(1,1) NOT NULL,
	[MaintenanceHeaderCode] [int] NOT NULL,
	[PropertyCode] [int] NOT NULL,
	[Cost] [float] NULL,
	[IsCostOverridden] [bit] NULL,
	[ScheduledDate] [datetime] NULL,
    [IsCompleted] [bit] NULL,
	[CompletedDate] [datetime] NULL,
	[ContractorID] [int] NOT NULL,
	[AttachedDocument] [varchar](200) NULL,
	[AttachedPhotograph] [varchar](200) NULL,
 CONSTRAINT [PK_Surveys - Maintenance - Cyclical Data] PRIMARY KEY CLUSTERED 
(
	[CyclicalDataCode] ASC
)
)


ALTER TABLE [Surveys - Maintenance - Cyclical Data]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Maintenance - Cyclical Data_Surveys - Maintenance - Header] FOREIGN KEY([MaintenanceHeaderCode])
REFERENCES [Surveys - Maintenance - Header] ([MaintenanceHeaderCode])
ON UPDATE CASCADE
ON DELETE CASCADE

ALTER TABLE [Surveys - Maintenance - Cyclical Data]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Maintenance - Cyclical Data_Lookup - Contractors] FOREIGN KEY([ContractorID])
REFERENCES [Lookup - Contractors] ([ContractorID])
ON UPDATE CASCADE
ON DELETE CASCADE
;";
				server.Execute(sql);
			}					
		}
		#endregion

		#region Custom filter fields patch
		/// <summary>
		/// Adds a nullable nvarchar(30) UserName to Custom Filters; the table must already exist,
		/// so CreateCustomFiltersTable has to run before this.
		/// </summary>
		public void AddNewUserNameFieldToCustomFilters(SQLServer server)
		{
			if (!IsValidFieldName("UserName", "Custom Filters", server))
			{
				server.Execute(@"ALTER TABLE [Custom Filters]
                                ADD [UserName] nvarchar(30) null");
			}
		}
		#endregion

		#region New fire tables - summary events
		/// <summary>
		/// Creates the events table for fire summaries, with each row tied by FireSummaryCode to a
		/// parent row in Surveys - Fire - Summary.
		/// </summary>
		private void CreateFireSummaryEventsTable(SQLServer server)
		{
			if (!DoesTableExist("Surveys - Fire - Summary Events", server))
			{
				// Deleting a fire summary deletes its events through the cascading key;
				// PropertyCode is stored here but has no constraint.
				String sql = @"

CREATE TABLE [Surveys - Fire - Summary Events](	
	[FireEventCode] [int] IDENTITY(1,1) NOT NULL,
	[FireSummaryCode] [int] NOT NULL,
	[PropertyCode] [int] NOT NULL,
	[EventDate] [datetime] NULL,
	[SurveyorName] [varchar](50) NULL,
	[ConsultantName] [varchar](50) NULL,
	[Comments] [varchar](500) NULL,	
	[ReviewDate] [datetime] NULL,
CONSTRAINT [PK_Surveys - Fire - Summary Events] PRIMARY KEY CLUSTERED 
(
	[FireEventCode] ASC
)
);


ALTER TABLE [Surveys - Fire - Summary Events]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Fire - Summary Events_Surveys - Fire - Summary] FOREIGN KEY([FireSummaryCode])
REFERENCES [Surveys - Fire - Summary] ([FireSummaryCode])
ON UPDATE CASCADE
ON DELETE CASCADE;

ALTER TABLE [Surveys - Fire - Summary Events] CHECK CONSTRAINT [FK_Surveys - Fire - Summary Events_Surveys - Fire - Summary];

";
				server.Execute(sql);
			}
		}
		#endregion

		#region New fire table - risk protectors
		/// <summary>
		/// Adds a Completed flag and a CompletedDate to fire risk protectors; both are nullable, so
		/// existing rows read NULL rather than false.
		/// </summary>
		public void AddFireRiskCompletionFields(SQLServer server)
		{
			if (!IsValidFieldName("Completed", "Surveys - Fire - Risk Protectors", server))
			{
				server.Execute(@"
alter table [Surveys - Fire - Risk Protectors]
add Completed bit, CompletedDate datetime
;");
			}
		}
		#endregion

		#region Water fields
		/// <summary>
		/// Replaces each water measure's WaterDescriptionCode link with copied text. It adds
		/// Action, DescriptionGroup and Description, fills the last two from Lookup - Water
		/// Measures, then drops the key and the link column.
		/// </summary>
		public void UpdateWaterRiskFields(SQLServer server)
		{
			// Action is the only probe, so once the first ALTER has succeeded, later calls skip
			// every following step, including the copy and both drops.
			if (!IsValidFieldName("Action", "Surveys - Water - Measures", server))
			{
				server.Execute(@"
alter table [Surveys - Water - Measures]
add Action varchar(1000),
DescriptionGroup varchar(255),
Description varchar(255)
;");
				// Each correlated subquery finds the lookup row with the same
				// WaterDescriptionCode. A measure with no matching lookup row gets NULL, and more
				// than one matching row makes the update fail.
				server.Execute(@"
UPDATE [Surveys - Water - Measures]
SET [DescriptionGroup] = (
	select [GroupDescription] 
	from [Lookup - Water Measures] 
	where [Lookup - Water Measures].[WaterDescriptionCode] = [Surveys - Water - Measures].[WaterDescriptionCode]
),
[Description] = (
	select [Description] 
	from [Lookup - Water Measures] 
	where [Lookup - Water Measures].[WaterDescriptionCode] = [Surveys - Water - Measures].[WaterDescriptionCode]
)
");
                // The foreign key must be removed before WaterDescriptionCode can be dropped,
                // because SQL Server will not drop a column that a constraint depends on.
                String name = "FK_Surveys - Water - Measures_Lookup - Water Measures";
                // Looks the constraint up in sysobjects, where xtype 'F' marks a foreign key, so
                // the drop is skipped on databases that never had it; the name inside the quoted
                // literal goes through SqlHelpers.SafeSqlLiteral.
                String sql = "IF EXISTS (SELECT [sysobjects].id FROM [sysobjects] WHERE ([sysobjects].xtype = 'F' AND [sysobjects].name = '" + SqlHelpers.SafeSqlLiteral(name) + "' )) BEGIN ALTER TABLE [Surveys - Water - Measures] DROP CONSTRAINT [" + name + "] END";
                server.Execute(sql);
				// This runs after the copy above, so the description text is saved before its
				// source column is removed.
				server.Execute(@"
alter table [Surveys - Water - Measures]
drop column WaterDescriptionCode;
");
			}

		}
		#endregion

		#region Planned maintenance

		#region Add new user field to dataset - which allows a surveyor to bypass the action budget year selection
		/// <summary>
		/// Adds a nullable int SurveyorActionYearAudit to maintenance data rows, guarded on that
		/// column.
		/// </summary>
		public void AddPlannedMaintenanceActionYearAuditField(SQLServer server)
		{
			if (!IsValidFieldName("SurveyorActionYearAudit", "Surveys - Maintenance - Data", server))
			{
				server.Execute(@"
alter table [Surveys - Maintenance - Data]
add [SurveyorActionYearAudit] int NULL;");
			}
		}
		#endregion
		#region Add status fields to maintenance header table
		/// <summary>
		/// Adds Status (up to 50 characters) and StatusComments (up to 150) to maintenance header
		/// rows; only Status is probed.
		/// </summary>
		public void AddPlannedMaintenanceStatusFields(SQLServer server)
		{
			if (!IsValidFieldName("Status", "Surveys - Maintenance - Header", server))
			{
				server.Execute(@"
alter table [Surveys - Maintenance - Header]
add [Status] varchar(50) NULL,
    [StatusComments] varchar(150) NULL;");
			}
		}
		#endregion

		#endregion

	}
}

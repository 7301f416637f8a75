/*
 * Brings an existing SQL Server schema up to a newer layout by creating tables and adding columns
 * only where a probe finds them absent. Each method pairs a DoesTableExist or IsValidFieldName
 * check with a DDL script passed to server.Execute, so rerunning a method leaves parts that are
 * already present untouched. The new water and Ecohomes tables reference [Surveys - Properties]
 * through cascading foreign keys, so that table must exist before those scripts run. Each probe
 * tests one table or column while its script adds several objects, so the one probed name decides
 * for the whole group.
 */
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Core
{
    partial class UpdateDatabase
    {
        /// <summary>
        /// Creates the water-risk lookup table, seeds it, and builds four survey tables that
        /// reference it, all from one script.
        /// </summary>
        private void CreateWaterRiskTables(SQLServer server)
        {
            #region Create Water Tables
            // Only the lookup table is probed, so the whole script, including the four survey
            // tables, runs or is skipped as one unit depending on that table alone.
            if (!DoesTableExist("Lookup - Water Measures", server))
            {
                // Statement order matters here: the lookup table and the assessments table must be
                // created before the ALTER statements that point foreign keys at them. On a fresh
                // table the eight seed rows get WaterDescriptionCode 1 to 8 in insert order,
                // because IDENTITY(1,1) starts at 1 and steps by 1. UnitCost values are quoted
                // strings that SQL Server converts to decimal(10,2). The doubled quote in
                // ''deadlegs'' is the SQL escape for a single apostrophe inside the verbatim C#
                // string.
                string createCmd = @"CREATE TABLE [Lookup - Water Measures](
	                [WaterDescriptionCode] [int] IDENTITY(1,1) NOT NULL,
	                [GroupDescription] [varchar](50) NULL,
	                [Description] [varchar](100) NULL,
	                [UnitCost] [decimal](10, 2) NULL,
	                [DefaultPriority] [varchar](1) NULL,
                 CONSTRAINT [PK__Lookup - Water Measures] PRIMARY KEY CLUSTERED 
                (
	                [WaterDescriptionCode] ASC
                )
                ) ON [PRIMARY];

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Taps',
                'Label drinking water/potable water outlets',
                '25.00',
                'C'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Taps',
                'Remove and clean scale from taps',
                '50.00',
                'C'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Taps',
                'Replace taps that are beyond repair/uncleanable',
                '150.00',
                'B'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Pipework',
                'Insulate pipework',
                '5.00',
                'C'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Pipework',
                'Remove pipework ''deadlegs''',
                '25.00',
                'B'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Water Heaters',
                'Replace faulty water heater',
                '450.00',
                'B'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Water Heaters',
                'Repair faulty water heater',
                '150.00',
                'B'
                );

                insert into [Lookup - Water Measures] (
                [GroupDescription],
                [Description],
                [UnitCost],
                [DefaultPriority]
                )
                VALUES(
                'Tanks',
                'Remove tanks',
                '1500.00',
                'A'
                );

                CREATE TABLE [Surveys - Water - Assessments](
	                [WaterAssessmentCode] [int] IDENTITY(1,1) NOT NULL,
	                [PropertyCode] [int] NULL,
	                [SummaryOfResults] [text] NULL,
	                [SummaryOfMeasures] [text] NULL,
	                [SurveyorName] [varchar](30) NULL,
	                [AssessmentDate] [datetime] NULL,
	                [CertificateFilename] [varchar](500) NULL,
	                [PlanFilename] [varchar](500) NULL,
                 CONSTRAINT [PK__Surveys - Water Assessments] PRIMARY KEY CLUSTERED 
                (
	                [WaterAssessmentCode] ASC
                )
                ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY];


                ALTER TABLE [Surveys - Water - Assessments]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Water - Assessments_Surveys - Properties] FOREIGN KEY([PropertyCode])
                REFERENCES [dbo].[Surveys - Properties] ([PropertyCode])
                ON UPDATE CASCADE
                ON DELETE CASCADE;

                ALTER TABLE [Surveys - Water - Assessments] CHECK CONSTRAINT [FK_Surveys - Water - Assessments_Surveys - Properties];




                CREATE TABLE [Surveys - Water - Measures](
	                [WaterMeasureCode] [int] IDENTITY(1,1) NOT NULL,
	                [WaterAssessmentCode] [int] NULL,
	                [WaterDescriptionCode] [int] NULL,
	                [Priority] [varchar](1) NULL,
	                [Quantity] [int] NULL,
	                [isCostOverridden] [bit] NULL,
	                [Cost] [decimal](10, 2) NULL,
	                [Location] [text] NULL,
                 CONSTRAINT [PK__Surveys - Water Measures] PRIMARY KEY CLUSTERED 
                (
	                [WaterMeasureCode] ASC
                )
                ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY];


                ALTER TABLE [Surveys - Water - Measures]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Water - Measures_Lookup - Water Measures] FOREIGN KEY([WaterDescriptionCode])
                REFERENCES [Lookup - Water Measures] ([WaterDescriptionCode])
                ON UPDATE CASCADE
                ON DELETE CASCADE;

                ALTER TABLE [Surveys - Water - Measures] CHECK CONSTRAINT [FK_Surveys - Water - Measures_Lookup - Water Measures];

                ALTER TABLE [Surveys - Water - Measures]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Water - Measures_Surveys - Water - Assessments] FOREIGN KEY([WaterAssessmentCode])
                REFERENCES [Surveys - Water - Assessments] ([WaterAssessmentCode])
                ON UPDATE CASCADE
                ON DELETE CASCADE;

                ALTER TABLE [Surveys - Water - Measures] CHECK CONSTRAINT [FK_Surveys - Water - Measures_Surveys - Water - Assessments];


                CREATE TABLE [Surveys - Water - Samples](
	                [WaterSampleCode] [int] IDENTITY(1,1) NOT NULL,
	                [WaterAssessmentCode] [int] NULL,
	                [Source] [varchar](50) NULL,
	                [Floor] [varchar](50) NULL,
	                [Location] [text] NULL,
	                [isColiformsDetected] [bit] NULL,
	                [isEcoliDetected] [bit] NULL,
	                [isLegionellaDetected] [bit] NULL,
	                [SampleDate] [datetime] NULL,
                 CONSTRAINT [PK__Surveys - Water Samples] PRIMARY KEY CLUSTERED 
                (
	                [WaterSampleCode] ASC
                )
                ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY];


                ALTER TABLE [Surveys - Water - Samples]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Water - Samples_Surveys - Water - Assessments] FOREIGN KEY([WaterAssessmentCode])
                REFERENCES [Surveys - Water - Assessments] ([WaterAssessmentCode])
                ON UPDATE CASCADE
                ON DELETE CASCADE;

                ALTER TABLE [Surveys - Water - Samples] CHECK CONSTRAINT [FK_Surveys - Water - Samples_Surveys - Water - Assessments];


                CREATE TABLE [Surveys - Water - Assessment Events](
	                [WaterAssessmentEventCode] [int] IDENTITY(1,1) NOT NULL,
	                [WaterAssessmentCode] [int] NOT NULL,
	                [ConsultantName] [varchar](150) NULL,
	                [SurveyorName] [varchar](150) NULL,
	                [EventDate] [datetime] NULL,
	                [ReviewDate] [datetime] NULL,
	                [Comments] [text] NULL,
                 CONSTRAINT [PK_Surveys - Water - Assessment Events] PRIMARY KEY CLUSTERED 
                (
	                [WaterAssessmentEventCode] ASC
                )
                ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY];

                ALTER TABLE [Surveys - Water - Assessment Events]  WITH CHECK ADD  CONSTRAINT [FK_Surveys - Water - Assessment Events_Surveys - Water - Assessments] FOREIGN KEY([WaterAssessmentCode])
                REFERENCES [Surveys - Water - Assessments] ([WaterAssessmentCode])
                ON UPDATE CASCADE
                ON DELETE CASCADE;

                ALTER TABLE [Surveys - Water - Assessment Events] CHECK CONSTRAINT [FK_Surveys - Water - Assessment Events_Surveys - Water - Assessments];";

                // The whole script, seed inserts included, goes to server.Execute in one call.
                // Each WITH CHECK ADD followed by CHECK CONSTRAINT validates existing rows and
                // leaves the foreign key enabled. Every key cascades, so deleting a property
                // removes its water assessments, and deleting an assessment removes its measures,
                // samples and events. Deleting a lookup row also removes the survey measures that
                // use it.
                server.Execute(createCmd);
            }
            #endregion
        }
        /// <summary>
        /// Creates the Ecohomes survey table, adds matching flag columns to [Lookup - Rates Data],
        /// and creates an archive copy of the survey table. Each of the three steps has its own
        /// probe, so any of them can run without the others.
        /// </summary>
        private void CreateEcohomesTable(SQLServer server)
        {
            // The foreign key to [Surveys - Properties] is declared inline in CREATE TABLE rather
            // than by a separate ALTER, so the referenced table must already exist or the
            // statement fails as a whole.
            if (!DoesTableExist("Surveys - Ecohomes", server))
            {
                // Columns are grouped by the prefixes Man, Ene, Tra, Pol, Wat, Hea and Was, each
                // group with its own total. The Ene4 group, EneTotal and Total are float(53),
                // Tra1IsRural is bit, and the other scores are smallint. PropertyCode is NOT NULL,
                // so every row must belong to a property, while EcohomesCode is the identity
                // primary key.
                string createCmd =
@"CREATE TABLE [Surveys - Ecohomes] (
  [PropertyCode] int NOT NULL,
  [EcohomesCode] int IDENTITY(1, 1) NOT NULL,
  [SiteReference] varchar(50),
  [HouseType] varchar(50),
  [AgeBand] varchar(50),
  [Man1] smallint,
  [Man1a] smallint,
  [Man1b] smallint,
  [Man1bOption1] smallint,
  [Man1bOption2] smallint,
  [Man2] smallint,
  [Man2a] smallint,
  [Man2b] smallint,
  [Man3] smallint,
  [Man3a] smallint,
  [Man3b] smallint,
  [Man4] smallint,
  [Man4a] smallint,
  [Man4aOption1a] smallint,
  [Man4aOption1b] smallint,
  [Man4aOption2] smallint,
  [ManTotal] smallint,
  [Ene1] smallint,
  [Ene1a] smallint,
  [Ene1aOption1] smallint,
  [Ene1aOption2] smallint,
  [Ene1b] smallint,
  [Ene1bOption1] smallint,
  [Ene1bOption2] smallint,
  [Ene1bOption3] smallint,
  [Ene1c] smallint,
  [Ene1d] smallint,
  [Ene1e] smallint,
  [Ene1eOption1] smallint,
  [Ene1eOption2] smallint,
  [Ene1eOption3] smallint,
  [Ene1f] smallint,
  [Ene2] smallint,
  [Ene2a] smallint,
  [Ene2b] smallint,
  [Ene2c] smallint,
  [Ene2d] smallint,
  [Ene3] smallint,
  [Ene3a] smallint,
  [Ene3aOption1] smallint,
  [Ene3aOption2] smallint,
  [Ene3b] smallint,
  [Ene4] float(53),
  [Ene4CurrentRdSapValue] float(53),
  [Ene4TypicalSapValue] float(53),
  [Ene4a] float(53),
  [Ene4aOption1] float(53),
  [Ene4aOption2] float(53),
  [Ene5] smallint,
  [Ene5a] smallint,
  [Ene6] smallint,
  [Ene6a] smallint,
  [Ene6b] smallint,
  [EneTotal] float(53),
  [Tra1IsRural] bit,
  [Tra1] smallint,
  [Tra1UrbanOption1] smallint,
  [Tra1UrbanOption2] smallint,
  [Tra1RuralOption1] smallint,
  [Tra1RuralOption2] smallint,
  [Tra1RuralOption3] smallint,
  [Tra1RuralOption4] smallint,
  [TraTotal] smallint,
  [Pol1] smallint,
  [Pol1a] smallint,
  [Pol1aOption1] smallint,
  [Pol1aOption2] smallint,
  [PolTotal] smallint,
  [Wat1] smallint,
  [Wat1a] smallint,
  [Wat1b] smallint,
  [Wat1c] smallint,
  [Wat1cOption1] smallint,
  [Wat1cOption2] smallint,
  [Wat1cOption3] smallint,
  [Wat1d] smallint,
  [Wat1e] smallint,
  [Wat1f] smallint,
  [Wat1g] smallint,
  [Wat1h] smallint,
  [Wat1i] smallint,
  [Wat2] smallint,
  [Wat2a] smallint,
  [WatTotal] smallint,
  [Hea1] smallint,
  [Hea1a] smallint,
  [Hea2] smallint,
  [Hea2a] smallint,
  [Hea3] smallint,
  [Hea3a] smallint,
  [Hea3aOption1] smallint,
  [Hea3aOption2] smallint,
  [Hea3aOption3] smallint,
  [Hea3aOption4] smallint,
  [HeaTotal] smallint,
  [Was1] smallint,
  [Was1a] smallint,
  [Was1b] smallint,
  [Was1c] smallint,
  [Was1d] smallint,
  [Was2] smallint,
  [Was2a] smallint,
  [Was2aOption1] smallint,
  [Was2aOption2] smallint,
  [Was3] smallint,
  [Was3a] smallint,
  [WasTotal] smallint,
  [Total] float(53),
  [Comments] text,
  [AssessmentDate] datetime,
  [LastUpdatedDate] datetime,
  CONSTRAINT [PK_Surveys - Ecohomes] PRIMARY KEY CLUSTERED ([EcohomesCode]),
  CONSTRAINT [FK_Surveys - Ecohomes_Surveys - Properties] FOREIGN KEY ([PropertyCode])
   REFERENCES [dbo].[Surveys - Properties] ([PropertyCode])
  ON UPDATE CASCADE
  ON DELETE CASCADE
)";
                // Runs only when the probe found no table; the script has no IF NOT EXISTS of its
                // own, so this guard is what stops a rerun from creating the table again.
                server.Execute(createCmd);
            }
            // Only Man4aOption1a is probed. If it exists, none of the other columns in the list
            // are added, so the whole list goes in all-or-nothing on that one name.
            if(!IsValidFieldName("Man4aOption1a", "Lookup - Rates Data", server))
            {
                // These columns are bit, whereas the same names in [Surveys - Ecohomes] are
                // smallint. The list is a subset of the survey columns and leaves out headers such
                // as Man4 as well as every total. A single ALTER with a comma list adds all of
                // them in one statement.
                string addCmd =
@"alter table [Lookup - Rates Data] add
Man4aOption1a bit, 
Man4aOption1b bit, 
Ene1aOption1 bit, 
Ene1aOption2 bit, 
Ene1bOption1 bit, 
Ene1bOption2 bit, 
Ene1bOption3 bit, 
Ene1c bit, 
Ene1d bit,
Ene1eOption1 bit, 
Ene1eOption2 bit, 
Ene1eOption3 bit, 
Ene1f bit, 
Ene2a bit, 
Ene2b bit, 
Ene2c bit, 
Ene2d bit,
Ene3aOption1 bit, 
Ene3aOption2 bit,
Ene5a bit, 
Ene6a bit, 
Ene6b bit, 
Pol1aOption1 bit,
Wat1a bit, 
Wat1b bit, 
Wat1cOption1 bit, 
Wat1cOption2 bit, 
Wat1cOption3 bit, 
Wat1d bit, 
Wat1e bit, 
Wat1f bit, 
Wat1g bit, 
Wat1h bit, 
Wat1i bit, 
Wat2a bit, 
Hea1a bit, 
Hea2a bit, 
Hea3aOption1 bit, 
Hea3aOption2 bit, 
Hea3aOption3 bit, 
Hea3aOption4 bit";
                server.Execute(addCmd);
            }

            // The archive table is probed separately, so it is still created on databases where
            // the live Ecohomes table already existed.
            if (!DoesTableExist("Surveys - Ecohomes - Archive", server))
            {
                // The archive has the same columns as [Surveys - Ecohomes] plus ArchiveDate. Its
                // EcohomesCode is its own identity column, so inserts that omit it receive new
                // numbers rather than the live table's codes. Archive rows also cascade-delete
                // with their property.
                string createCmd =
@"CREATE TABLE [Surveys - Ecohomes - Archive] (
  [PropertyCode] int NOT NULL,
  [EcohomesCode] int IDENTITY(1, 1) NOT NULL,
  [SiteReference] varchar(50),
  [HouseType] varchar(50),
  [AgeBand] varchar(50),
  [Man1] smallint,
  [Man1a] smallint,
  [Man1b] smallint,
  [Man1bOption1] smallint,
  [Man1bOption2] smallint,
  [Man2] smallint,
  [Man2a] smallint,
  [Man2b] smallint,
  [Man3] smallint,
  [Man3a] smallint,
  [Man3b] smallint,
  [Man4] smallint,
  [Man4a] smallint,
  [Man4aOption1a] smallint,
  [Man4aOption1b] smallint,
  [Man4aOption2] smallint,
  [ManTotal] smallint,
  [Ene1] smallint,
  [Ene1a] smallint,
  [Ene1aOption1] smallint,
  [Ene1aOption2] smallint,
  [Ene1b] smallint,
  [Ene1bOption1] smallint,
  [Ene1bOption2] smallint,
  [Ene1bOption3] smallint,
  [Ene1c] smallint,
  [Ene1d] smallint,
  [Ene1e] smallint,
  [Ene1eOption1] smallint,
  [Ene1eOption2] smallint,
  [Ene1eOption3] smallint,
  [Ene1f] smallint,
  [Ene2] smallint,
  [Ene2a] smallint,
  [Ene2b] smallint,
  [Ene2c] smallint,
  [Ene2d] smallint,
  [Ene3] smallint,
  [Ene3a] smallint,
  [Ene3aOption1] smallint,
  [Ene3aOption2] smallint,
  [Ene3b] smallint,
  [Ene4] float(53),
  [Ene4CurrentRdSapValue] float(53),
  [Ene4TypicalSapValue] float(53),
  [Ene4a] float(53),
  [Ene4aOption1] float(53),
  [Ene4aOption2] float(53),
  [Ene5] smallint,
  [Ene5a] smallint,
  [Ene6] smallint,
  [Ene6a] smallint,
  [Ene6b] smallint,
  [EneTotal] float(53),
  [Tra1IsRural] bit,
  [Tra1] smallint,
  [Tra1UrbanOption1] smallint,
  [Tra1UrbanOption2] smallint,
  [Tra1RuralOption1] smallint,
  [Tra1RuralOption2] smallint,
  [Tra1RuralOption3] smallint,
  [Tra1RuralOption4] smallint,
  [TraTotal] smallint,
  [Pol1] smallint,
  [Pol1a] smallint,
  [Pol1aOption1] smallint,
  [Pol1aOption2] smallint,
  [PolTotal] smallint,
  [Wat1] smallint,
  [Wat1a] smallint,
  [Wat1b] smallint,
  [Wat1c] smallint,
  [Wat1cOption1] smallint,
  [Wat1cOption2] smallint,
  [Wat1cOption3] smallint,
  [Wat1d] smallint,
  [Wat1e] smallint,
  [Wat1f] smallint,
  [Wat1g] smallint,
  [Wat1h] smallint,
  [Wat1i] smallint,
  [Wat2] smallint,
  [Wat2a] smallint,
  [WatTotal] smallint,
  [Hea1] smallint,
  [Hea1a] smallint,
  [Hea2] smallint,
  [Hea2a] smallint,
  [Hea3] smallint,
  [Hea3a] smallint,
  [Hea3aOption1] smallint,
  [Hea3aOption2] smallint,
  [Hea3aOption3] smallint,
  [Hea3aOption4] smallint,
  [HeaTotal] smallint,
  [Was1] smallint,
  [Was1a] smallint,
  [Was1b] smallint,
  [Was1c] smallint,
  [Was1d] smallint,
  [Was2] smallint,
  [Was2a] smallint,
  [Was2aOption1] smallint,
  [Was2aOption2] smallint,
  [Was3] smallint,
  [Was3a] smallint,
  [WasTotal] smallint,
  [Total] float(53),
  [Comments] text,
  [AssessmentDate] datetime,
  [LastUpdatedDate] datetime,
  [ArchiveDate] datetime,
CONSTRAINT [PK_Surveys - Ecohomes - Archive] PRIMARY KEY CLUSTERED ([EcohomesCode]),
CONSTRAINT [FK_Surveys - Ecohomes - Archive_Surveys - Properties] FOREIGN KEY ([PropertyCode])
 REFERENCES [dbo].[Surveys - Properties] ([PropertyCode])
ON UPDATE CASCADE
ON DELETE CASCADE
)";
                // As with the live table, the probe above is the only thing that prevents a second
                // CREATE on rerun.
                server.Execute(createCmd);
            }

        }
        /// <summary>
        /// Adds survey-tracking columns to nine existing survey tables, with one probe and one
        /// ALTER per table. The columns are an Updated bit, SurveyorName varchar(40) and SurveyDate
        /// datetime, in varying combinations.
        /// </summary>
        private void CreatePartialSurveyFields(SQLServer server)
        {
            // The asbestos header receives only the Updated flag, with no surveyor or date
            // columns.
            if (!IsValidFieldName("Updated", "Surveys - Asbestos - Header", server))
            {
                string addCmd = "alter table [Surveys - Asbestos - Header] add Updated bit;";
                server.Execute(addCmd);
            }

            // The probe is on SurveyorName, and SurveyDate is added alongside it; Updated is not
            // added to this table.
            if (!IsValidFieldName("SurveyorName", "Surveys - Property Attributes", server))
            {
                string addCmd = "alter table [Surveys - Property Attributes] add SurveyorName varchar(40), SurveyDate datetime;";
                server.Execute(addCmd);
            }
            
            // The probe is on Updated, but the ALTER adds all three columns. A table that already
            // had Updated would therefore not gain SurveyorName or SurveyDate here.
            if (!IsValidFieldName("Updated", "Surveys - Photographs", server))
            {
                string addCmd = "alter table [Surveys - Photographs] add Updated bit, SurveyorName varchar(40), SurveyDate datetime;";
                server.Execute(addCmd);
            }
            // Same three-column pattern as the photographs table, decided by the Updated column.
            if (!IsValidFieldName("Updated", "Surveys - Maintenance - Header", server))
            {
                string addCmd = "alter table [Surveys - Maintenance - Header] add Updated bit, SurveyorName varchar(40), SurveyDate datetime;";
                server.Execute(addCmd);
            }
            // Same three-column pattern again, so any pre-existing Updated column blocks the
            // surveyor and date columns too.
            if (!IsValidFieldName("Updated", "Surveys - Specialist Surveys", server))
            {
                string addCmd = "alter table [Surveys - Specialist Surveys] add Updated bit, SurveyorName varchar(40), SurveyDate datetime;";
                server.Execute(addCmd);
            }
            // The Decent Homes 2 tables, WHQS and HHSRS get only SurveyorName. Each of these four
            // checks probes exactly the column it adds.
            if (!IsValidFieldName("SurveyorName", "Surveys - Decent Homes 2", server))
            {
                string addCmd = "alter table [Surveys - Decent Homes 2] add SurveyorName varchar(40);";
                server.Execute(addCmd);
            }
            // The history table is checked independently of the live Decent Homes 2 table, so
            // either can gain the column without the other.
            if (!IsValidFieldName("SurveyorName", "Surveys - Decent Homes 2 - History", server))
            {
                string addCmd = "alter table [Surveys - Decent Homes 2 - History] add SurveyorName varchar(40);";
                server.Execute(addCmd);
            }
            if (!IsValidFieldName("SurveyorName", "Surveys - WHQS", server))
            {
                string addCmd = "alter table [Surveys - WHQS] add SurveyorName varchar(40);";
                server.Execute(addCmd);
            }
            // [Surveys - HHSRS] is also altered by CreateHhsrsCostFields. The two probes test
            // different columns, so the methods do not block each other and can run in either
            // order.
            if (!IsValidFieldName("SurveyorName", "Surveys - HHSRS", server))
            {
                string addCmd = "alter table [Surveys - HHSRS] add SurveyorName varchar(40);";
                server.Execute(addCmd);
            }
        }
        /// <summary>
        /// Adds five appointment date columns to the appliances table in one statement.
        /// </summary>
        private void CreateAdditionalApplianceFields(SQLServer server)
        {
            // The AppointmentDate probe decides for all five columns; AppointmentDate2 to
            // AppointmentDate5 are never checked individually.
            if (!IsValidFieldName("AppointmentDate", "Surveys - Appliances", server))
            {
                string addCmd = "alter table [Surveys - Appliances] add AppointmentDate datetime, AppointmentDate2 datetime, AppointmentDate3 datetime, AppointmentDate4 datetime, AppointmentDate5 datetime";
                server.Execute(addCmd);
            }
        }
        /// <summary>
        /// Adds 34 float cost columns to the HHSRS survey table.
        /// </summary>
        private void CreateHhsrsCostFields(SQLServer server)
        {
            // R1_1Cost is the only probe, so if it exists none of the other 33 columns are added,
            // even when some are missing.
            if (!IsValidFieldName("R1_1Cost", "Surveys - HHSRS", server))
            {
                // The columns group as R1_1 to R1_10, R2_1 to R2_4, R3_1 to R3_4 and R4_1 to
                // R4_11, then one subtotal per group (R1Cost to R4Cost) and an overall Cost:
                // 10+4+4+11+4+1 = 34. In SQL Server, plain float means float(53), the same double
                // precision as the Ecohomes float(53) columns.
                string addCmd = "alter table [Surveys - HHSRS] add R1_1Cost float,R1_2Cost float,R1_3Cost float,R1_4Cost float,R1_5Cost float,R1_6Cost float,R1_7Cost float,R1_8Cost float,R1_9Cost float,R1_10Cost float,R2_1Cost float,R2_2Cost float,R2_3Cost float,R2_4Cost float,R3_1Cost float,R3_2Cost float,R3_3Cost float,R3_4Cost float,R4_1Cost float,R4_2Cost float,R4_3Cost float,R4_4Cost float,R4_5Cost float,R4_6Cost float,R4_7Cost float,R4_8Cost float,R4_9Cost float,R4_10Cost float,R4_11Cost float,R1Cost float,R2Cost float,R3Cost float,R4Cost float,Cost float";
                server.Execute(addCmd);
            }
        }
    }
}

/*
 * Builds review reports and dashboard figures from property review, servicing and cyclical
 * maintenance dates. GenerateReviewReport maps a ReviewReportType to one of the private SQL
 * builders. It hands that query to an Excel wrapper, which runs on its own thread while a progress
 * form, wired to the wrapper's events, shows how far it has got. SelectDaysUntilReview runs seven
 * one-value queries against the given server in turn and packs each first-column result, as a
 * string, into a DaysUntilReview. DaysUntilReview turns those strings into Has… flags and integer
 * day or item counts. Asbestos, appliance and water use a 90-days-ahead window, and cyclical items
 * are split into before now, now to 30 days, and 30 to 356 days.
 */
using System;
using Lifespan;
using Lifespan.Core;
using System.Threading;
using System.Data;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Holds no fields, so an instance carries no state between report runs or summary queries.
    /// </summary>
    public class ReviewBusObj
    {
        #region "Constructors"
        public ReviewBusObj()
        {
        }
        #endregion

        #region "Public Methods"

        /// <summary>
        /// Returns as soon as the worker thread starts, so the workbook is still being produced
        /// when control comes back to the caller.
        /// </summary>
        public void GenerateReviewReport(ReviewReportType ReportType)
        {
            // Every enum value has a case below, so this empty value only survives if the switch
            // throws first.
            string rtnSQL = string.Empty;
            switch (ReportType)
            {
                case ReviewReportType.ApplianceServicing:
                    rtnSQL = ApplianceServicingSql();
                    break;

                case ReviewReportType.AsbestosRiskReview:
                    rtnSQL = AsbestosRiskReviewSql();
                    break;

                case ReviewReportType.FireRiskReview:
                    rtnSQL = FireRiskReviewSql();
                    break;

                case ReviewReportType.WaterRiskReview:
                    rtnSQL = WaterRiskReviewSql();
                    break;

                case ReviewReportType.CyclicalOverdue:
                    rtnSQL = CyclicalOverdueSql();
                    break;

                case ReviewReportType.CyclicalHighPriority:
                    rtnSQL = CyclicalHighPrioritySql();
                    break;

                case ReviewReportType.CyclicalLowPriority:
                    rtnSQL = CyclicalLowPrioritySql();
                    break;

                // An unlisted value, such as an int cast to the enum outside 0 to 6, fails here
                // before any form or thread is created.
                default:
                    throw new Exception("ReviewReportType not recognised.");
            }

            // Only setup is covered here; an exception thrown inside GenerateExcelDocument happens
            // on the new thread and does not reach this catch.
            try
            {
                // Every report type gets the same "30 Day Review" title, whatever date window its
                // query uses.
                AsposeCellsWrapper ExcelWrapper = new AsposeCellsWrapper(rtnSQL, "30 Day Review", true, true, Aspose.Cells.SaveFormat.Excel97To2003);
                PropertyAssetsProgressBar ProgressBarFrm = new PropertyAssetsProgressBar();
                // The form is prepared in progress-bar-only mode before it is hooked to the
                // wrapper's events.
                ProgressBarFrm.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

                // Handlers are attached before the thread starts so that the form receives the
                // first reset and update events; attaching them after Start could miss early ones.
                ExcelWrapper.ResetProgressEvent += ProgressBarFrm.ResetProgress;
                ExcelWrapper.UpdateProgressEvent += ProgressBarFrm.UpdateProgress;
                ExcelWrapper.CancelledEvent += ProgressBarFrm.Cancelled;

                // Show is not modal, so the calling thread goes straight on to start the worker.
                ProgressBarFrm.Show();
                // The thread is not marked as a background thread, so by default it keeps the
                // process alive until the document is finished.
                Thread rptThread = new Thread(ExcelWrapper.GenerateExcelDocument) { Name = "GenerateExcelDocument" };
                rptThread.Start();
            }
            catch (Exception ex)
            {
                // Reports setup failures through the shared handler instead of rethrowing, so the
                // caller sees no exception.
                Lifespan.Core.Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
        }



        #endregion
        #region "Private Methods"
        #region Sql
        /// <summary>
        /// Lists cyclical items whose scheduled date has passed and that have no completed date,
        /// earliest first.
        /// </summary>
        private string CyclicalOverdueSql()
        {
            // The inner joins drop any cyclical row that lacks a matching contractor, property,
            // maintenance header, rates header or rates item. The overdue count in
            // SelectDaysUntilReview has no joins, so it can be higher than the number of report
            // rows.
            return @"
SELECT
[Surveys - Maintenance - Cyclical Data].[ScheduledDate]  AS [Scheduled Date]
,[Surveys - Properties].[UPRN]
,[Surveys - Properties].[Address1]
,[Surveys - Properties].[Address2]
,[Surveys - Properties].[Town]
,[Surveys - Properties].[County]
,[Surveys - Properties].[Postcode]
,[Surveys - Maintenance - Cyclical Data].[Cost]
,[Surveys - Maintenance - Cyclical Data].[IsCostOverridden] AS [Is Cost Overridden]
,[Surveys - Maintenance - Cyclical Data].[IsCompleted] AS [Is Completed]
,[Surveys - Maintenance - Cyclical Data].[CompletedDate] AS [Completed Date]
,[Lookup - contractors].[ContractorName] AS [Contractor Name]
,[Lookup - Rates Items].[Item]
,[Lookup - Rates Header].[Material]
,[Surveys - Maintenance - Header].[AssetID] AS [Asset ID]
,[Surveys - Maintenance - Header].[Reference] AS [Asset Reference]

FROM [dbo].[Surveys - Maintenance - Cyclical Data]
INNER JOIN [Lookup - contractors] ON [Surveys - Maintenance - Cyclical Data].[ContractorID] = [Lookup - Contractors].[ContractorID]
INNER JOIN [Surveys - Properties] ON [Surveys - Maintenance - Cyclical Data].[PropertyCode] = [Surveys - Properties].[PropertyCode]
INNER JOIN [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]
INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Header].[RatesHeaderCode] = [Lookup - Rates Header].[RatesHeaderCode]
INNER JOIN [Lookup - Rates Items] ON [Surveys - Maintenance - Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode]

WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < getdate()
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL

order by [Surveys - Maintenance - Cyclical Data].[ScheduledDate]
";
        }


        /// <summary>
        /// Lists uncompleted cyclical items due after now and before now plus 30 days.
        /// </summary>
        private string CyclicalHighPrioritySql()
        {
            // Both bounds are strict and use getdate(), so the window moves with the server clock.
            // For example, at noon on day 0 an item at noon on day 10 is included, and one
            // scheduled earlier than now falls to the overdue query instead.
            return @"
SELECT
[Surveys - Maintenance - Cyclical Data].[ScheduledDate]  AS [Scheduled Date]
,[Surveys - Properties].[UPRN]
,[Surveys - Properties].[Address1]
,[Surveys - Properties].[Address2]
,[Surveys - Properties].[Town]
,[Surveys - Properties].[County]
,[Surveys - Properties].[Postcode]
,[Surveys - Maintenance - Cyclical Data].[Cost]
,[Surveys - Maintenance - Cyclical Data].[IsCostOverridden] AS [Is Cost Overridden]
,[Surveys - Maintenance - Cyclical Data].[IsCompleted] AS [Is Completed]
,[Surveys - Maintenance - Cyclical Data].[CompletedDate] AS [Completed Date]
,[Lookup - contractors].[ContractorName] AS [Contractor Name]
,[Lookup - Rates Items].[Item]
,[Lookup - Rates Header].[Material]
,[Surveys - Maintenance - Header].[AssetID] AS [Asset ID]
,[Surveys - Maintenance - Header].[Reference] AS [Asset Reference]

FROM [dbo].[Surveys - Maintenance - Cyclical Data]
INNER JOIN [Lookup - contractors] ON [Surveys - Maintenance - Cyclical Data].[ContractorID] = [Lookup - Contractors].[ContractorID]
INNER JOIN [Surveys - Properties] ON [Surveys - Maintenance - Cyclical Data].[PropertyCode] = [Surveys - Properties].[PropertyCode]
INNER JOIN [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]
INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Header].[RatesHeaderCode] = [Lookup - Rates Header].[RatesHeaderCode]
INNER JOIN [Lookup - Rates Items] ON [Surveys - Maintenance - Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode]

WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] > getdate()
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < dateadd(Day, 30, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL

order by [Surveys - Maintenance - Cyclical Data].[ScheduledDate]
";
        }

        /// <summary>
        /// Lists uncompleted cyclical items due strictly after now plus 30 days and strictly before
        /// now plus 356 days.
        /// </summary>
        private string CyclicalLowPrioritySql()
        {
            // Its lower bound is the same expression as the high-priority upper bound, so with
            // both bounds strict a given row falls in at most one of the two queries.
            return @"
SELECT
[Surveys - Maintenance - Cyclical Data].[ScheduledDate] AS [Scheduled Date]
,[Surveys - Properties].[UPRN]
,[Surveys - Properties].[Address1]
,[Surveys - Properties].[Address2]
,[Surveys - Properties].[Town]
,[Surveys - Properties].[County]
,[Surveys - Properties].[Postcode]
,[Surveys - Maintenance - Cyclical Data].[Cost]
,[Surveys - Maintenance - Cyclical Data].[IsCostOverridden] AS [Is Cost Overridden]
,[Surveys - Maintenance - Cyclical Data].[IsCompleted] AS [Is Completed]
,[Surveys - Maintenance - Cyclical Data].[CompletedDate] AS [Completed Date]
,[Lookup - contractors].[ContractorName] AS [Contractor Name]
,[Lookup - Rates Items].[Item]
,[Lookup - Rates Header].[Material]
,[Surveys - Maintenance - Header].[AssetID] AS [Asset ID]
,[Surveys - Maintenance - Header].[Reference] AS [Asset Reference]

FROM [dbo].[Surveys - Maintenance - Cyclical Data]
INNER JOIN [Lookup - contractors] ON [Surveys - Maintenance - Cyclical Data].[ContractorID] = [Lookup - Contractors].[ContractorID]
INNER JOIN [Surveys - Properties] ON [Surveys - Maintenance - Cyclical Data].[PropertyCode] = [Surveys - Properties].[PropertyCode]
INNER JOIN [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]
INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Header].[RatesHeaderCode] = [Lookup - Rates Header].[RatesHeaderCode]
INNER JOIN [Lookup - Rates Items] ON [Surveys - Maintenance - Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode]

WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] > dateadd(Day, 30, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < dateadd(Day, 356, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL

order by [Surveys - Maintenance - Cyclical Data].[ScheduledDate]
";
        }

        /// <summary>
        /// Lists asbestos records whose next review date is set and falls before now plus 90 days,
        /// which includes dates already past.
        /// </summary>
        private string AsbestosRiskReviewSql()
        {
            // The CASE swaps in the text 'Removed' for the sample type when the action taken is
            // exactly 'Remove'. Any other action, null included, keeps the stored SampleType.
            return @"
select 
[Surveys - Asbestos - Header].[NextReviewDate],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[Surveys - Asbestos - Header].[SampleID],

case [Surveys - Asbestos - Header].[ActionTaken]
	when 'Remove' then 'Removed' 
	else [Surveys - Asbestos - Header].[SampleType]
end as SampleType,

[Surveys - Asbestos - Header].[SampleResults],
[Surveys - Asbestos - Header].[ActionRequired],
[Surveys - Asbestos - Header].[Location1],
[Surveys - Asbestos - Header].[Location2],
[Surveys - Asbestos - Header].[ElementType]

from [Surveys - Asbestos - Header]
inner join [Surveys - Properties] on 
[Surveys - Properties].[PropertyCode] = [Surveys - Asbestos - Header].[PropertyCode]

where  [Surveys - Asbestos - Header].[NextReviewDate] is not null 
and [Surveys - Asbestos - Header].[NextReviewDate] < dateadd(Day, 90, getdate())

order by [Surveys - Asbestos - Header].[NextReviewDate]";
        }

        /// <summary>
        /// Produces one row per fire summary that has at least one event, showing the latest
        /// event's review date and comments against the property.
        /// </summary>
        private string FireRiskReviewSql()
        {
            // Each summary gets its newest event by ReviewDate descending. Summaries with no
            // events get a null date and are removed by the later IS NOT NULL filter. This query
            // has no 90-day limit, so far-future and past review dates are both listed.
            return @"
DECLARE @Events table 
(	
	PropertyCode INT, 
	ReviewDate datetime, 
	Comments text
);
insert @Events
	select 
	[Surveys - Fire - Summary2].[PropertyCode],
	(
		select top 1 [Surveys - Fire - Summary Events].[ReviewDate] 
		from [Surveys - Fire - Summary Events]
		where [Surveys - Fire - Summary Events].[FireSummaryCode] = [Surveys - Fire - Summary2].[FireSummaryCode]
		order by [Surveys - Fire - Summary Events].[ReviewDate] desc
	) as ReviewDate,
	(
		select top 1 [Surveys - Fire - Summary Events].[Comments] 
		from [Surveys - Fire - Summary Events]
		where [Surveys - Fire - Summary Events].[FireSummaryCode] = [Surveys - Fire - Summary2].[FireSummaryCode]
		order by [Surveys - Fire - Summary Events].[ReviewDate] desc
	) as Comments
	from [Surveys - Fire - Summary2]
;



select 
[EventRecords].[ReviewDate],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[EventRecords].[Comments]

from 
@Events as [EventRecords]
inner join [Surveys - Properties] on 
[Surveys - Properties].[PropertyCode] = [EventRecords].[PropertyCode] 

where 
[EventRecords].[ReviewDate] is not null 

order by 
[EventRecords].[ReviewDate];
";
        }

        /// <summary>
        /// Lists appliances whose next service date is set and before now plus 90 days, overdue
        /// ones included, soonest first.
        /// </summary>
        private string ApplianceServicingSql()
        {
            return @"
select 
[Surveys - Appliances].[NextServiceDate],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[Surveys - Appliances].[ApplianceID],
[Surveys - Appliances].[FuelType],
[Surveys - Appliances].[Appliance],
[Surveys - Appliances].[ApplianceType],
[Surveys - Appliances].[Location1],
[Surveys - Appliances].[Location2]

from [Surveys - Appliances]
inner join [Surveys - Properties] on 
[Surveys - Properties].[PropertyCode] = [Surveys - Appliances].[PropertyCode]

where  [Surveys - Appliances].[NextServiceDate] is not null 
and [Surveys - Appliances].[NextServiceDate] < dateadd(Day, 90, getdate())

order by [Surveys - Appliances].[NextServiceDate]";
        }

        /// <summary>
        /// Works like the fire query but over water assessments and their events. It also keeps
        /// only latest review dates before now plus 90 days.
        /// </summary>
        private string WaterRiskReviewSql()
        {
            return @"
DECLARE @Events table 
(	
	PropertyCode INT, 
	ReviewDate datetime, 
	Comments text
);
insert @Events
	select 
	[Surveys - Water - Assessments].[PropertyCode],
	(
		select top 1 [Surveys - Water - Assessment Events].[ReviewDate] 
		from [Surveys - Water - Assessment Events]
		where [Surveys - Water - Assessment Events].[WaterAssessmentCode] = [Surveys - Water - Assessments].[WaterAssessmentCode]
		order by [Surveys - Water - Assessment Events].[ReviewDate] desc
	) as ReviewDate,
	(
		select top 1 [Surveys - Water - Assessment Events].[Comments] 
		from [Surveys - Water - Assessment Events]
		where [Surveys - Water - Assessment Events].[WaterAssessmentCode] = [Surveys - Water - Assessments].[WaterAssessmentCode]
		order by [Surveys - Water - Assessment Events].[ReviewDate] desc
	) as Comments
	from [Surveys - Water - Assessments]
;



select 
[EventRecords].[ReviewDate],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[EventRecords].[Comments]

from 
@Events as [EventRecords]
inner join [Surveys - Properties] on 
[Surveys - Properties].[PropertyCode] = [EventRecords].[PropertyCode] 

where 
[EventRecords].[ReviewDate] is not null 
and [EventRecords].[ReviewDate] < dateadd(Day, 90, getdate())

order by 
[EventRecords].[ReviewDate];";
        }

        #endregion


        #endregion


        /// <summary>
        /// Values take the default numbering in declared order, AsbestosRiskReview being 0 and
        /// CyclicalLowPriority 6. Reordering them changes any stored or cast int.
        /// </summary>
        public enum ReviewReportType : int
        {
            AsbestosRiskReview
            , FireRiskReview
            , ApplianceServicing
            , WaterRiskReview
            , CyclicalOverdue
            , CyclicalHighPriority
            , CyclicalLowPriority
        }

        /// <summary>
        /// Runs the seven queries one after another on the caller's thread. Any failure goes back
        /// to the caller, since the catch rethrows.
        /// </summary>
        public DaysUntilReview SelectDaysUntilReview(Lifespan.Common.SQLServer server)
        {
            try
            {
                // Takes each fire summary's latest review date, then the earliest of those.
                // DATEDIFF counts day boundaries from now, so a review due in 3 days gives 3 and
                // one missed 5 days ago gives -5. There is no 90-day window, unlike the other
                // three date queries.
                string sql = @"
DECLARE @Events table 
(	
	ReviewDate datetime
);
insert @Events
	select 
	(
		select top 1 [Surveys - Fire - Summary Events].[ReviewDate] 
		from [Surveys - Fire - Summary Events]
		where [Surveys - Fire - Summary Events].[FireSummaryCode] = [Surveys - Fire - Summary2].[FireSummaryCode]
		order by [Surveys - Fire - Summary Events].[ReviewDate] desc
	) as ReviewDate
	from [Surveys - Fire - Summary2]
;


select top 1 
DATEDIFF(day, getdate(), [ReviewDate])
from @Events
where  [ReviewDate] is not null 
order by [ReviewDate]
";
                // When no row comes back the value stays empty, and HasFireRiskReview then reports
                // false.
                DataRow row = server.GetDataRow(sql);
                string daysUntilFireRiskReview = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);


                // Uses the same filter as the asbestos report, so the figure is the days until its
                // first row.
                sql = @"
select top 1
DATEDIFF(day, getdate(), [Surveys - Asbestos - Header].[NextReviewDate])
from [Surveys - Asbestos - Header]

where  [Surveys - Asbestos - Header].[NextReviewDate] is not null 
and [Surveys - Asbestos - Header].[NextReviewDate] < dateadd(Day, 90, getdate())

order by [Surveys - Asbestos - Header].[NextReviewDate]
";
                row = server.GetDataRow(sql);
                string daysUntilAsbestosRiskReview = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);


                // Matches the appliance report's filter, so the result is the day offset of that
                // report's first row.
                sql = @"
select top 1
DATEDIFF(day, getdate(), [Surveys - Appliances].[NextServiceDate])
from [Surveys - Appliances]

where  [Surveys - Appliances].[NextServiceDate] is not null 
and [Surveys - Appliances].[NextServiceDate] < dateadd(Day, 90, getdate())

order by [Surveys - Appliances].[NextServiceDate]
";
                row = server.GetDataRow(sql);
                string daysUntilApplianceServicing = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);


                // Uses the same newest-event-per-assessment rule as the water report, but keeps
                // the earliest date under the 90-day limit.
                sql = @"
DECLARE @Events table 
(	
	ReviewDate datetime
);
insert @Events
	select 
	(
		select top 1 [Surveys - Water - Assessment Events].[ReviewDate] 
		from [Surveys - Water - Assessment Events]
		where [Surveys - Water - Assessment Events].[WaterAssessmentCode] = [Surveys - Water - Assessments].[WaterAssessmentCode]
		order by [Surveys - Water - Assessment Events].[ReviewDate] desc
	) as ReviewDate
	from [Surveys - Water - Assessments]
;


select top 1 
DATEDIFF(day, getdate(), [ReviewDate])
from @Events
where  [ReviewDate] is not null 
and [ReviewDate] < dateadd(Day, 90, getdate())
order by [ReviewDate]
";
                row = server.GetDataRow(sql);
                string daysUntilWaterRiskReview = (row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]));




                // COUNT always returns one row, so this value is a number such as "0" rather than
                // empty.
                sql = @"
SELECT
COUNT([Surveys - Maintenance - Cyclical Data].[ScheduledDate])
FROM [dbo].[Surveys - Maintenance - Cyclical Data]
WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < getdate()
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL
";
                row = server.GetDataRow(sql);
                string cyclicalOverdue = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);

                // Same window as CyclicalHighPrioritySql, counted without its joins.
                sql = @"SELECT
COUNT([Surveys - Maintenance - Cyclical Data].[ScheduledDate])
FROM [dbo].[Surveys - Maintenance - Cyclical Data]
WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] > getdate()
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < dateadd(Day, 30, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL

";
                row = server.GetDataRow(sql);
                string cyclicalHighPriority = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);

                // Same window as CyclicalLowPrioritySql, counted without its joins.
                sql = @"
SELECT
COUNT([Surveys - Maintenance - Cyclical Data].[ScheduledDate])
FROM [dbo].[Surveys - Maintenance - Cyclical Data]
WHERE  [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] IS NOT NULL
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] > dateadd(Day, 30, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[ScheduledDate] < dateadd(Day, 356, getdate())
AND [dbo].[Surveys - Maintenance - Cyclical Data].[CompletedDate] IS NULL
";
                row = server.GetDataRow(sql);
                string cyclicalLowPriority = row == null ? string.Empty : Common.ConvertAdapter.ToString(row[0]);


                // Arguments follow the constructor's order, where low priority comes before high
                // priority. Swapping these two would exchange the counts.
                return new DaysUntilReview(daysUntilAsbestosRiskReview, daysUntilWaterRiskReview, daysUntilApplianceServicing, daysUntilFireRiskReview, cyclicalOverdue, cyclicalLowPriority, cyclicalHighPriority);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Holds the seven raw query results as strings and exposes presence flags and parsed
        /// integers over them.
        /// </summary>
        public class DaysUntilReview
        {
            string _DaysUntilAsbestosRiskReview;
            /// <summary>
            /// True only when all seven Has… flags are false.
            /// </summary>
            public bool HasNoReviews {
                get { return
                        HasAsbestosRiskReview == false
                      && HasWaterRiskReview == false
                      && HasApplianceServicing == false
                      && HasFireRiskReview == false
                      && HasCyclicalOverdue == false
                      && HasCyclicalHighPriority == false
                      && HasCyclicalLowPriority == false;
                }
            }
            /// <summary>
            /// The four date-based flags are true whenever a value came back, including a negative
            /// day count for an overdue date.
            /// </summary>
            public bool HasAsbestosRiskReview { get { return string.IsNullOrEmpty(_DaysUntilAsbestosRiskReview) == false; } }

            string _DaysUntilWaterRiskReview;
            public bool HasWaterRiskReview { get { return string.IsNullOrEmpty(_DaysUntilWaterRiskReview) == false; } }

            string _DaysUntilApplianceServicing;
            public bool HasApplianceServicing { get { return string.IsNullOrEmpty(_DaysUntilApplianceServicing) == false; } }

            string _DaysUntilFireRiskReview;
            public bool HasFireRiskReview { get { return string.IsNullOrEmpty(_DaysUntilFireRiskReview) == false; } }

            string _CyclicalOverdue;
            /// <summary>
            /// The three cyclical flags are true unless the stored count is exactly "0". For
            /// example, "3" gives true and "0" gives false, while a null or empty value also gives
            /// true.
            /// </summary>
            public bool HasCyclicalHighPriority { get { return string.IsNullOrEmpty(_CyclicalHighPriority) || _CyclicalHighPriority != "0"; } }

            string _CyclicalLowPriority;
            public bool HasCyclicalLowPriority { get { return string.IsNullOrEmpty(_CyclicalLowPriority) || _CyclicalLowPriority != "0"; } }

            string _CyclicalHighPriority;
            public bool HasCyclicalOverdue { get { return string.IsNullOrEmpty(_CyclicalOverdue) || _CyclicalOverdue != "0"; } }

            /// <summary>
            /// The int getters pass the stored string to ConvertAdapter.ToInt32. Callers check the
            /// matching Has… flag to tell a real value from an absent one.
            /// </summary>
            public int DaysUntilAsbestosRiskReview { get { return Common.ConvertAdapter.ToInt32(_DaysUntilAsbestosRiskReview); } }

            public int DaysUntilWaterRiskReview { get { return Common.ConvertAdapter.ToInt32(_DaysUntilWaterRiskReview); } }

            public int DaysUntilApplianceServicing { get { return Common.ConvertAdapter.ToInt32(_DaysUntilApplianceServicing); } }

            public int DaysUntilFireRiskReview { get { return Common.ConvertAdapter.ToInt32(_DaysUntilFireRiskReview); } }

            public int NumberCyclicalHighPriority { get { return Common.ConvertAdapter.ToInt32(_CyclicalHighPriority); } }

            public int NumberCyclicalLowPriority { get { return Common.ConvertAdapter.ToInt32(_CyclicalLowPriority); } }

            public int NumberCyclicalOverdue { get { return Common.ConvertAdapter.ToInt32(_CyclicalOverdue); } }

            /// <summary>
            /// Stores the strings as given, with no parsing or validation. The Has… and int members
            /// work out their results on each call.
            /// </summary>
            public DaysUntilReview(string DaysUntilAsbestosRiskReview, string DaysUntilWaterRiskReview, string DaysUntilApplianceServicing, string DaysUntilFireRiskReview, string CyclicalOverdue, string CyclicalLowPriority, string CyclicalHighPriority)
            {
                _DaysUntilAsbestosRiskReview = DaysUntilAsbestosRiskReview;
                _DaysUntilWaterRiskReview = DaysUntilWaterRiskReview;
                _DaysUntilApplianceServicing = DaysUntilApplianceServicing;
                _DaysUntilFireRiskReview = DaysUntilFireRiskReview;
                _CyclicalOverdue = CyclicalOverdue;
                _CyclicalLowPriority = CyclicalLowPriority;
                _CyclicalHighPriority = CyclicalHighPriority;
            }
        }
    }
}

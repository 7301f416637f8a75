using System;
using System.Data.SqlClient;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan;
using Lifespan.Core;
using Xunit;

namespace LifespanTests
{
    public class ApplianceReportTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public ApplianceReportTests(ShippedDatabase database) { this.database = database; }

        // Each appliance counts into the bucket of its next service date; row 0 totals the buckets.
        [Fact]
        public void AppliancesCountIntoTheBucketsOfTheirNextServiceDate()
        {
            database.LogOn();
            using (var server = new SQLServer(database.ConnectionString))
            {
                server.Execute("insert into [Surveys - Properties] ([PropertyCode], [UPRN]) values (700001, 'AR1'), (700002, 'AR2')");
                int[] days = { -3, 5, 60 };
                int[] codes = { 700001, 700002, 700002 };
                for (int i = 0; i < days.Length; i++)
                    server.Execute("insert into [Surveys - Appliances] ([PropertyCode], [NextServiceDate]) values (@code, @date)",
                        new SqlParameter("@code", codes[i]), new SqlParameter("@date", DateTime.Today.AddDays(days[i])));
            }
            var report = new ApplianceReport();
            var smi = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            report.ReportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("UPRN")));
            report.ReportFilters.Add(new ConventionalFilter(smi, "[Surveys - Properties].[UPRN] like 'AR%'", "AR"));
            report.RunReportQuery();

            Assert.Equal(3, report.ReportTable.Rows.Count);
            Assert.Equal(new object[] { "Totals/Averages and Rank Weightings", "1", "1", "0", "0", "0", "1" }, report.ReportTable.Rows[0].ItemArray);
            Assert.Equal(new object[] { "AR1", "1", "0", "0", "0", "0", "0" }, report.ReportTable.Rows[1].ItemArray);
            Assert.Equal(new object[] { "AR2", "0", "1", "0", "0", "0", "1" }, report.ReportTable.Rows[2].ItemArray);
        }

        // A saved report comes back with "Default" in its own values; an older file's Default save format still reads.
        [Fact]
        public void SavedReportKeepsTheWordDefaultOutsideItsSaveFormat()
        {
            var report = new ApplianceReport { ReportName = "Default appliances", Purpose = "Default" };
            string xml = report.SerialiseCustomReport(report).Replace("<SaveFormat>Excel97To2003</SaveFormat>", "<SaveFormat>Default</SaveFormat>");
            Assert.Contains("<SaveFormat>Default</SaveFormat>", xml);
            AbstractReport loaded = report.DeserialiseCustomReport(xml);

            Assert.Equal("Default appliances", loaded.ReportName);
            Assert.Equal("Default", loaded.Purpose);
            Assert.Equal(Aspose.Cells.SaveFormat.Excel97To2003, loaded.SaveFormat);
        }
    }
}

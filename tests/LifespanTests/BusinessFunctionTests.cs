using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>
    /// The business functions (survey types, cost modelling, the file interfaces, Omniledger, the business objects),
    /// each run through the code its window or caller runs, against the stand-in with the shipped schema.
    /// </summary>
    public class BusinessFunctionTests : IClassFixture<ShippedDatabase>
    {
        readonly SQLServer server;

        public BusinessFunctionTests(ShippedDatabase database) { server = LogOn(database); }

        /// <summary>A survey type with one collection, component and rate, and one maintenance row of a property; returns the type's code.</summary>
        int SurveyType(string type, int property)
        {
            int code = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Types] ([Type], [MenuOrder]) values ('" + type + "', 1); select @@IDENTITY"));
            int group = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Groups] ([Group], [RatesTypeCode]) values ('Roofs', " + code + "); select @@IDENTITY"));
            int item = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item], [RatesGroupCode]) values ('Slate', " + group + "); select @@IDENTITY"));
            int header = ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode]) values (" + property + ", " + item + "); select @@IDENTITY"));
            server.Execute("insert into [Surveys - Maintenance - Data] ([MaintenanceHeaderCode], [PropertyCode], [RatesItemCode]) values (" + header + ", " + property + ", " + item + ")");
            return code;
        }

        [Fact]
        public void DeletingASurveyTypeDeletesItsMaintenanceRecords()
        {
            int property = Property(server, "RT-1");
            SurveyType("Stock condition", property);
            using (var form = new FormRatesTypes())
            {
                form.Show();
                ListBox list = Field<ListBox>(form, "AttributeList");
                list.SelectedIndex = list.Items.Cast<RatesType>().ToList().FindIndex(t => t.Type == "Stock condition");
                Answering("Yes", () => Field<Button>(form, "Delete").PerformClick());
            }
            Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Rates Types] where [Type] = 'Stock condition'")));
            Assert.Equal(0, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Surveys - Maintenance - Data] where [PropertyCode] = " + property)));
        }

        [Fact]
        public void NewSurveyTypeIsSavedFromItsDialog()
        {
            using (var form = new FormRatesTypes())
            {
                form.Show();
                Answering("OK", () => Field<Button>(form, "New").PerformClick(), dialog =>
                {
                    Field<TextBox>(dialog, "textType").Text = "Gas servicing";
                    Field<Button>(dialog, "buttonOK").PerformClick();
                });
                Assert.Contains("Gas servicing", Field<ListBox>(form, "AttributeList").Items.Cast<RatesType>().Select(t => t.Type));
            }
            Assert.Equal(1, ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [Lookup - Rates Types] where [Type] = 'Gas servicing'")));
        }
    }
}

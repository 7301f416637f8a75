using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;

namespace LifespanTests
{
    /// <summary>Jobs of the main window on the shipped database.</summary>
    public class MainWindowJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        public MainWindowJobTests(ShippedDatabase database) { this.database = database; }

        static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
        }

        SQLServer PointSettings()
        {
            database.LogOn();
            return new SQLServer(database.ConnectionString);
        }

        /// <summary>The main window as its test constructor makes it (no log on).</summary>
        static PropertyAssets MainWindow()
        {
            return (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true);
        }

        [Fact]
        public void AddressPanelSavesTheChosenLocationsAndSurveyDateOfANewProperty()
        {
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-GB");
            try
            {
                using (SQLServer server = PointSettings())
                using (var form = new Form())
                {
                    var addresses = new AddressDao();
                    foreach (string name in new[] { "North", "South" })
                        addresses.CreateLocationCategory(Utilities.LocationDescription.District, new LocationCategory { Name = name }, server);
                    addresses.CreateLocationCategory(Utilities.LocationDescription.Estate, new LocationCategory { Name = "Hill Estate" }, server);
                    var panel = new UserControlAddress();
                    form.Controls.Add(panel);
                    form.Show();
                    Field<Button>(panel, "buttonNew").PerformClick();
                    Control[] values = Field<Control[]>(panel, "values");
                    ComboBox[] lists = Field<ComboBox[]>(panel, "lists");
                    values[0].Text = "AP-1";
                    values[1].Text = "1 High Street";
                    values[16].Text = "03/02/2024";
                    lists[0].SelectedItem = lists[0].Items.Cast<LocationCategory>().Single(c => c.Name == "South");
                    Field<Button>(panel, "buttonSave").PerformClick();

                    Address saved = addresses.SelectAddress("AP-1", server);
                    Assert.Equal("South", saved.DistrictName);
                    Assert.Equal("Hill Estate", saved.EstateName);
                    Assert.Equal(new DateTime(2024, 2, 3), saved.SurveyDate);
                }
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void SummaryPanelScrollsToItsLastGroup()
        {
            using (PointSettings())
            using (PropertyAssets window = MainWindow())
            {
                // The window's summary panel shown at the height the splitter gives it.
                Panel stats = Field<Panel>(window, "panelStatsWindow");
                TableLayoutPanel summary = Field<TableLayoutPanel>(window, "SummaryPanel");
                GroupBox last = Field<GroupBox>(window, "groupBox4");
                using (var host = new Form { ClientSize = new Size(520, 220) })
                {
                    stats.Parent = host;
                    host.Show();
                    summary.Visible = true;
                    stats.AutoScrollPosition = new Point(0, summary.Height);
                    Application.DoEvents();
                    Assert.InRange(summary.Top + last.Bottom, 0, stats.ClientSize.Height);
                }
            }
        }

        [Fact]
        public void PasteUprnsTakesReturnAsTheNextLine()
        {
            using (var form = new PropertyAssets_PasteUprns())
            {
                TextBox uprns = Field<TextBox>(form, "uprns");
                MethodInfo isInputKey = typeof(TextBox).GetMethod("IsInputKey", BindingFlags.NonPublic | BindingFlags.Instance);
                Assert.True((bool)isInputKey.Invoke(uprns, new object[] { Keys.Return }));
            }
        }

        [Fact]
        public void SubsetReferenceSearchIsOfferedAgainNewestFirst()
        {
            using (SQLServer server = PointSettings())
            using (PropertyAssets window = MainWindow())
            {
                typeof(PropertyAssets).GetField("server", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(window, server);
                MethodInfo record = typeof(PropertyAssets).GetMethod("RecordSubsetSearch", BindingFlags.NonPublic | BindingFlags.Instance);
                foreach (string search in new[] { "Mill", "High", "Mill" })
                {
                    record.Invoke(window, new object[] { search });
                    Thread.Sleep(1100);
                }
                using (var smart = new SmartSearch())
                {
                    smart.Show();
                    ComboBox offered = (ComboBox)smart.Controls.Find("SearchString", true)[0];
                    Assert.Equal(new[] { "Mill", "High" }, offered.Items.Cast<string>());
                }
            }
        }
    }
}

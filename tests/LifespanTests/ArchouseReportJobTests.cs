using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.arcHouseInterface;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>
    /// The arcHouse runs of the Configuration window and the main window's Attached Surveys report, each run
    /// from its button or menu item with only the methods that set the Aspose licence begun behind that line.
    /// </summary>
    public class ArchouseReportJobTests : IClassFixture<ShippedDatabase>, IDisposable
    {
        readonly SQLServer server;
        readonly string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "archouse-" + Guid.NewGuid().ToString("N"))).FullName;

        public ArchouseReportJobTests(ShippedDatabase database) { server = LogOn(database); }

        public void Dispose() { Directory.Delete(folder, true); server.Dispose(); }

        static MethodInfo Licensed(Type type, string name) { return type.GetMethod(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance); }

        /// <summary>The Configuration window with the folder typed into the given box, then that group's Run pressed and each message answered Yes or OK.</summary>
        void RunConfiguration(string box, string run)
        {
            using (var form = new Configuration())
            {
                form.Show();
                Field<TextBox>(form, box).Text = folder;
                Answering("Yes", () => Field<Button>(form, run).PerformClick());
            }
        }

        // arcHouse property import (properties.csv) adds a new property and updates a known one (a blank field keeps
        // its stored value), each with its mapped locations and attributes.
        [Fact]
        public void ArchousePropertyImportAddsEachPropertyWithItsLocationsAndAttributes()
        {
            foreach (Utilities.LocationDescription level in Enum.GetValues(typeof(Utilities.LocationDescription)).Cast<Utilities.LocationDescription>().Take(8))
                new AddressDao().CreateLocationCategory(level, new LocationCategory { Name = "Undefined" }, server);
            new AddressDao().CreateAddress(new Address { UPRN = "AP-2", Address1 = "Flat 4, Dock Street", Address2 = "Butetown", Town = "Cardiff", Postcode = "CF1 1AA" }, server);
            File.WriteAllLines(Path.Combine(folder, "properties.csv"), new[]
            {
                "AP-1,12,12 Orchard Way,Heslington,York,YO10 5DD,Fishergate,House,,Semi-detached,1930,,,3,,,,,Hull Road,Rented,",
                "AP-2,4,4 Dock Street,,Cardiff,CF10 1AA,Butetown,Flat,,Purpose-built,1975,,Dock Court,1,,,,,Atlantic Wharf,Leasehold,",
            });
            BehindTheLicence.Run(() => RunConfiguration("ArchousePropertyImportFolder", "RunPropertyImport"),
                Licensed(typeof(ArchouseLink), "ReadPropertyImportFile"), Licensed(typeof(ArchouseLink), "ReadMappingSpreadsheet"));

            string Imported(string uprn)
            {
                Address address = new AddressDao().SelectAddress(uprn, server);
                var attributes = new[] { "House Number", "Bedrooms", "Build Age" }.Select(a => new PropertyAttributeDao().SelectPropertyAttribute(address.PropertyCode, a, server).Value);
                return string.Join("|", new[] { address.Address1, address.Address2, address.Town, address.Postcode, address.DistrictName, address.EstateName, address.BlockName }.Concat(attributes));
            }
            Assert.Equal(new[] { "12 Orchard Way|Heslington|York|YO10 5DD|Fishergate|Hull Road|Undefined|12|3|1930", "4 Dock Street|Butetown|Cardiff|CF10 1AA|Butetown|Atlantic Wharf|Dock Court|4|1|1975" },
                new[] { Imported("AP-1"), Imported("AP-2") });
        }

        // arcHouse maintenance export (dataout.csv) gives each outstanding item's material and renewal year.
        [Fact]
        public void ArchouseMaintenanceExportWritesEachItemsMaterialAndRenewalYear()
        {
            int item = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Items] ([Item]) values ('Kitchen units'); select @@IDENTITY"));
            foreach (var (uprn, material, year) in new[] { ("ME-1", "Laminate", 2031), ("ME-2", "Solid oak", 2044) })
            {
                int code = Property(server, uprn);
                int rates = Convert.ToInt32(server.ExecuteScalar("insert into [Lookup - Rates Header] ([RatesItemCode], [Material]) values (@i, @m); select @@IDENTITY", new SqlParameter("@i", item), new SqlParameter("@m", material)));
                int header = Convert.ToInt32(server.ExecuteScalar("insert into [Surveys - Maintenance - Header] ([PropertyCode], [RatesItemCode], [RatesHeaderCode]) values (@p, @i, @r); select @@IDENTITY",
                    new SqlParameter("@p", code), new SqlParameter("@i", item), new SqlParameter("@r", rates)));
                foreach (var (action, completed) in new[] { (year - 25, 1), (year + 30, 0), (year, 0) })
                    server.Execute("insert into [Surveys - Maintenance - Data] ([PropertyCode], [MaintenanceHeaderCode], [RatesItemCode], [RatesHeaderCode], [ActionYear], [Completed]) values (@p, @h, @i, @r, @y, @c)",
                        new SqlParameter("@p", code), new SqlParameter("@h", header), new SqlParameter("@i", item), new SqlParameter("@r", rates), new SqlParameter("@y", action), new SqlParameter("@c", completed));
            }
            BehindTheLicence.Run(() => RunConfiguration("ArchouseMaintenanceExportFolder", "RunMaintenanceExport"), Licensed(typeof(ArchouseLink), "ExportCsv"));

            string leaf = "LSLEAF" + item;
            Assert.Equal(new[] { "ME-1," + leaf + "TYPE,Laminate", "ME-2," + leaf + "TYPE,Solid oak", "ME-1," + leaf + "RENEWAL,2031", "ME-2," + leaf + "RENEWAL,2044" },
                File.ReadAllLines(Path.Combine(folder, "dataout.csv")));
        }

        // Properties > Attached Surveys lists the chosen properties, marking the surveys each has.
        [Fact]
        public void AttachedSurveysReportMarksTheSurveysEachPropertyHas()
        {
            int first = Property(server, "AS-1"), second = Property(server, "AS-2");
            server.Execute("insert into [Surveys - Property Attributes] ([PropertyCode], [Attribute], [Value]) values (@p, 'Bedrooms', '3')", new SqlParameter("@p", first));
            server.Execute("insert into [Surveys - Photographs] ([PropertyCode], [Filename]) values (@p, 'front.jpg')", new SqlParameter("@p", second));
            server.Execute("insert into [Surveys - Documents] ([PropertyCode], [Filename]) values (@p, 'lease.pdf')", new SqlParameter("@p", second));
            PropertyList(server, new[] { first, second }, first, second);
            string saved = null;
            var open = Application.OpenForms.OfType<PropertyAssetsProgressBar>().ToList();  // not one an earlier test left open
            using (var window = (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true))
                BehindTheLicence.Run(() => saved = Answering("OK", () =>
                {
                    typeof(PropertyAssets).GetMethod("listPropertiesWithAttachedSurveysToolStripMenuItem_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new object[] { window, EventArgs.Empty });
                    // The worker thread saves the file, says where, then closes the progress window.
                    BusinessMoreJobTests.Wait(() => !Application.OpenForms.OfType<PropertyAssetsProgressBar>().Except(open).Any());
                }, options =>
                {
                    Field<CheckBox>(options, "checkLaunch").Checked = false;
                    Field<Button>(options, "buttonOK").PerformClick();
                }).Single(), Licensed(typeof(AddressBusObj), "DoWork"));

            string file = saved.Substring("Your file has been saved to ".Length);
            var cells = new Aspose.Cells.Workbook(file).Worksheets[0].Cells;
            File.Delete(file);
            Assert.Equal(new[] { "AS-1", "AS-1 Mill Lane", "Y", "", "", "AS-2", "YO1 1AA", "", "Y", "Y" },
                new[] { cells[4, 0], cells[4, 1], cells[4, 10], cells[4, 17], cells[4, 19], cells[5, 0], cells[5, 5], cells[5, 10], cells[5, 17], cells[5, 19] }.Select(c => Convert.ToString(c.Value)));
        }
    }
}

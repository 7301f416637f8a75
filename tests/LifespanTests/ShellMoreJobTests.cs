using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>
    /// More of the main window's jobs (menu, list context menu, list buttons), each run through its
    /// handler on the shipped database, the rows, file or window it leaves checked.
    /// </summary>
    public class ShellMoreJobTests : IClassFixture<ShippedDatabase>
    {
        readonly SQLServer server;

        public ShellMoreJobTests(ShippedDatabase database) { server = LogOn(database); }

        static void Run(object window, string handler, object sender = null)
        {
            window.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, new[] { sender ?? window, EventArgs.Empty });
        }

        /// <summary>The main window as the program shows it, on the test constructor's connection.</summary>
        static PropertyAssets MainWindow()
        {
            return (PropertyAssets)Activator.CreateInstance(typeof(PropertyAssets), true);
        }

        static void WaitFor(Func<bool> done)
        {
            for (int wait = 0; !done() && wait < 600; wait++) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
        }

        [Fact]
        public void AutoRankRanksThePropertyListAsItLoads()
        {
            int[] codes = { Property(server, "AR-1"), Property(server, "AR-2") };
            SystemSettings.AutoRank = true;
            SystemSettings.ShowReviewNotificationsOnStartup = false;
            using (PropertyAssets window = MainWindow())
            {
                window.Show();
                Field<Button>(window, "buttonAll").PerformClick();
                Func<ListViewItem[]> ours = () => Utilities.PropertyFilter.AddressItemArray.Where(i => codes.Contains((int)i.Tag)).ToArray();
                WaitFor(() => ours().Length == 2 && ours().All(i => i.SubItems[4].Text != ""));
                Assert.All(ours(), i => Assert.InRange(int.Parse(i.SubItems[4].Text), 1, Utilities.PropertyFilter.AddressItemArray.Length));
                Utilities.PropertyFilter.StopPropertyRatingsThread();
            }
        }

        [Fact]
        public void UserManualOpensTheHelpFileBesideTheProgram()
        {
            string manual = Path.Combine(Utilities.GetApplicationDirectory(), "LifespanHousing.chm");
            File.WriteAllText(manual, "manual");
            try
            {
                using (PropertyAssets window = MainWindow())
                    Assert.Empty(Answering("OK", () => Run(window, "lifespanUserManualToolStripMenuItem_Click")));
            }
            finally { File.Delete(manual); }
        }

        [Fact]
        public void AboutShowsTheProgramsVersionAndCopyright()
        {
            About shown = null;
            using (PropertyAssets window = MainWindow())
                Answering("OK", () => Run(window, "aboutLifespanToolStripMenuItem_Click"), dialog => { shown = (About)dialog; dialog.Close(); });
            Assert.Equal(new[] { "Version 6.6.5.0", "Copyright ©  2017" }, new[] { Field<Label>(shown, "labelVersion").Text, Field<Label>(shown, "labelCopyright").Text });
        }
    }
}

/*
 * These tests drive the energy screens' handlers against a shared database fixture. A services
 * program runs on a background thread on a free loopback port and answers both the RdSAP 2005
 * calls and the lodged-certificate calls. Because xUnit builds a new instance for each test, each
 * test gets its own data folder, temporary path and services thread before the two service URL
 * settings are pointed at it. A test enters a survey, runs a handler (often through Answer, which
 * presses dialog buttons from a timer), then checks database rows, files, or the form's controls.
 * The two download tests start their own listener instead, to send a chunked reply and a reply cut
 * short of its declared length.
 */
extern alias services;
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ModuleScreenTests;

namespace LifespanTests
{
    /// <summary>More of the energy screens' jobs, run through their handlers on the shipped database with the
    /// services stand-in answering the RdSAP 2005 service and the lodged certificates (helpers of ModuleScreenTests).</summary>
    public class EnergyScreenMoreTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;
        /// <summary>
        /// The GUID suffix keeps each instance's folder apart. The services program writes under it
        /// (for example RdSAP2005/Posted), and the CiHA test creates its app folder here.
        /// </summary>
        readonly string data = Path.Combine(Path.GetTempPath(), "svc" + Guid.NewGuid().ToString("N"));

        public EnergyScreenMoreTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
            // Downloaded certificates and estimates land in this per-instance temp folder, so the
            // tests can read them back by file name.
            SystemSettings.TempPath = Directory.CreateDirectory(Path.Combine(data, "temp")).FullName;
            // Binding to port 0 lets the system choose an unused port. It is read and released at
            // once so the services program can bind it.
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // The arguments are the port, the data folder and the connection string. The thread is
            // a background one, so it does not keep the test process running after the tests end.
            new Thread(() => services::LifespanServices.Program.Main(new[] { port.ToString(), data, database.ConnectionString })) { IsBackground = true }.Start();
            string address = "http://localhost:" + port + "/";
            // The first GET that succeeds ends the wait. Each refused attempt sleeps 100 ms, so
            // the wait is at most 50 × 100 ms, about five seconds. If the service never answers,
            // the loop simply ends and the tests fail later.
            for (int i = 0; i < 50; i++)
            {
                try { new WebClient().DownloadString(address + "ProductDatabase"); break; } catch (WebException) { Thread.Sleep(100); }
            }
            // These settings are process-wide, so the most recently built instance's address is
            // the one every screen calls.
            Lifespan.Properties.Settings.Default["Lifespan_RdSAP2005WS_TransferData"] = address + "RdSAP2005";
            Lifespan.Properties.Settings.Default["Lifespan_LodgedReports_Service"] = address + "members/";
        }

        /// <summary>Enters a property with the semi-detached gas-heated house of RdSAP983DatabaseTests as its RdSAP 2005 survey; returns its code.</summary>
        internal static int Surveyed(string uprn, SQLServer server)
        {
            // The database assigns the property code, so it is read back by UPRN rather than
            // assumed. A UPRN used twice would hit the existing address.
            new AddressDao().CreateAddress(new Address { UPRN = uprn, Address1 = "2 Castle Street", Town = "Cardiff", Postcode = "CF1 2BB" }, server);
            int code = new AddressDao().SelectAddress(uprn, server).PropertyCode;
            // Only the reduced survey row is written. No improvement-measures row exists yet, so
            // Rated finds no rating until a calculation stores one.
            server.Execute(new SAP2005().CreateSAP2005DataReduced_SQL(new SAP2005.SAP2005DataReduced
            {
                PropertyCode = code, Region = "England and Wales", DwellingType1 = "House", DwellingType2 = "Semi-detached",
                AgeBandMain = "C", AgeBandRoof = "Not Applicable", AgeBandExtension = "Not Applicable", AgeBandExtension2 = "Not Applicable",
                AgeBandRoofExtension = "Not Applicable", AgeBandRoofExtension2 = "Not Applicable", WallLocationAlt = "Not Applicable",
                NoOfStoreys = 2, NoOfRooms = 5, GroundFloorArea = 40, GroundFloorHeight = 2.5, GroundFloorPerimeter = 26, FirstFloorArea = 40, FirstFloorHeight = 2.4,
                WallConstructionMain = "Cavity", WallInsulationMain = "As Built",
                RoofConstructionMain = "Pitched (Slates or Tiles)", RoofInsulationTypeMain = "Between Joists", RoofInsulationThicknessMain = "100mm",
                PrimaryHeatingType1 = "Local boiler/heat source", PrimaryHeatingType2 = "Gas", PrimaryHeatingType2RDSAP = "Gas", PrimaryHeatingType3 = "Gas boilers post 1998",
                PrimaryHeatingType4 = "Regular, auto ignition", PrimaryHeatingGroup = 1, BoilerEfficiency = 73, BoilerSelect = "SAP 2005 Table 4b",
                PrimaryHeatingControlType = "Prog + roomstat + TRVs", PrimaryHeatingEmitterType = "Radiators", SecondaryHeatingType1 = "None",
                WaterHeatingType = "From main heating system", WaterHeatingTypeRDSAP = "From main heating system", CylinderSize = "Normal (up to 130 litres)", CylinderInsulationType = "Foam",
                CylinderInsulationThickness = "25mm", CylinderStatPresent = true,
                DoubleGlazingInstalledMain = "Post 2002", DoubleGlazingPercentageMain = 100, LELPercentage = 50,
                MainsGasAvailable = true, VentilationType = "Natural", WindowAreaMain = "Typical", SurveyDate = new DateTime(2009, 1, 1)
            }));
            return code;
        }

        /// <summary>
        /// Reads the stored current rating of a property. The tests compare it with 0 or 1 to tell
        /// a survey the service rated from one that is unrated or preset.
        /// </summary>
        internal static int Rated(SQLServer server, int code)
        {
            return ConvertAdapter.ToInt32(server.ExecuteScalar("select [Current_SAPrating] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [PropertyCode] = " + code));
        }

        /// <summary>Runs a job, pressing the named button of each dialog it opens; other dialogs (but the download window) are closed.</summary>
        internal static void Answer(Action job, params string[] buttons)
        {
            // The timer ticks every 100 ms while a dialog stays open until its deferred press
            // runs. Remembering answered forms makes each dialog get exactly one press.
            var pressed = new System.Collections.Generic.HashSet<Form>();
            // A Windows Forms timer ticks on the UI thread through the message loop. It only fires
            // while the job pumps messages, for instance inside a modal dialog's loop or
            // Application.DoEvents.
            using (var timer = new System.Windows.Forms.Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    // The newest visible modal form is taken. The download window is skipped so it
                    // can finish its transfer instead of being cancelled.
                    Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible && !(f is FormFileTransfer));
                    if (dialog == null || !pressed.Add(dialog)) return;
                    // Ampersands are stripped so a mnemonic caption such as "&Yes" matches "Yes".
                    // Passing several spellings (OK, Ok) covers dialogs that differ in case.
                    Button button = FindAll(dialog).OfType<Button>().FirstOrDefault(b => buttons.Contains(b.Text.Replace("&", "")));
                    // BeginInvoke defers the press until the tick handler returns. A dialog with
                    // none of the named buttons gets DialogResult Cancel, which closes a modal
                    // form.
                    dialog.BeginInvoke(button == null ? () => dialog.DialogResult = DialogResult.Cancel : (Action)button.PerformClick);
                };
                timer.Start();
                // The job runs synchronously on this thread. The timer is disposed only after the
                // job returns.
                job();
            }
        }

        // 1a: Synchronise sends the survey to the calculation service and stores the ratings it returns.
        [Fact]
        public void RdSAP2005SynchroniseStoresTheServicesRatings()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005Synchronise())
            {
                int code = Surveyed("E-SY", server), reloaded = 0;
                // The event hands back the property to reload. Recording it shows the form asked
                // its parent to refresh the synchronised survey.
                form.UpdateParentControl += property => reloaded = property;
                form.LoadFormData(code);
                Click(form, "buttonSynchronise_Click");
                Assert.Equal(new object[] { code, true }, new object[] { reloaded, Rated(server, code) > 0 });
            }
        }

        // 1a: Calculate Outstanding rates the surveys of the filter that have no ratings yet, and only those.
        [Fact]
        public void RdSAP2005CalculateOutstandingRatesTheUnratedSurveys()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005Calculate())
            {
                int unrated = Surveyed("E-CO-1", server), rated = Surveyed("E-CO-2", server);
                // The second survey gets a preset rating of 1. If Calculate Outstanding touched
                // it, the rating would change, so an unchanged 1 proves only the unrated survey
                // was rated.
                server.Execute("insert into [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ([PropertyCode],[Current_SAPrating]) values (" + rated + ", 1)");
                // The filter is narrowed to this test's UPRN prefix, so surveys left by other
                // tests are not counted in the "of 1" total.
                ModuleScreenJobTests.FilterTo("E-CO-", server);
                form.Show();
                Click(form, "buttonOk_Click");
                // Expected: the unrated survey now rates above 1, the preset one still reads 1,
                // and the status label counts one success out of one.
                Assert.Equal(new object[] { true, 1, "Calculated 1, failed 0 of 1" }, new object[] { Rated(server, unrated) > 1, Rated(server, rated), FindAll(form).OfType<Label>().First(l => l.Text.StartsWith("Calculated")).Text });
            }
        }

        // 1a: Post to Company sends each chosen property's survey to the company account.
        [Fact]
        public void RdSAP2005SurveysArePostedToTheCompanyAccount()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005PostToCompany())
            {
                int code = Surveyed("E-PO-1", server);
                ModuleScreenJobTests.FilterTo("E-PO-", server);
                // The username names the folder the services program posts into:
                // data/RdSAP2005/Posted/<username>.
                SystemSettings.RdSap2005Username = "acme";
                SystemSettings.RdSap2005Password = "pw";
                form.LoadFormData(Utilities.paApply.paApplyAll);
                Click(form, "buttonPost_Click");
                // Posted files are named by property code, an underscore, then a suffix. The
                // pattern finds this survey's file whatever that suffix is.
                string[] posted = Directory.GetFiles(Path.Combine(data, "RdSAP2005", "Posted", "acme"), code + "_*.survey.xml");
                // The fourth column of the first list row holds the post status. The file content
                // is checked for the dwelling type to show the survey itself was sent.
                Assert.Equal(new object[] { "Posted", 1, true }, new object[] { FindAll(form).OfType<ListView>().First().Items[0].SubItems[3].Text, posted.Length, File.ReadAllText(posted[0]).Contains("Semi-detached") });
            }
        }

        // 1a: EPC Report has the service make the certificate of the survey and downloads it into the temporary folder.
        [Fact]
        public void RdSAP2005EpcReportIsDownloaded()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = Surveyed("E-EPC", server);
                // The survey is rated first, so the certificate has a current rating to print and
                // the last assertion has a number to find.
                Assert.True(FormRdSAP2005Calculate.CalculateSurvey(FormRdSAP2005Calculate.SelectSurvey(code)));
                screen.LoadFormData(code);
                Answer(() => Click(screen, "ToolStripMenuItemEPCReport_Click"), "OK");
                // The estimate is saved in the temp folder as the UPRN followed by
                // "_estimate.pdf".
                string text = EnergyReportJobTests.Text(Path.Combine(SystemSettings.TempPath, "E-EPC_estimate.pdf"));
                Assert.Contains("UPRN: E-EPC", text);
                Assert.Contains("Survey date: 01/01/2009", text);
                // The rating is expected at the start of a text line and followed by a space, so a
                // rating of 62 is searched for as a newline, "62" and a space.
                Assert.Contains("\n" + Rated(server, code) + " ", text);
            }
        }

        // 1a: View Last Lodged EPC downloads the lodged certificate from the register into the temporary folder.
        [Fact]
        public void RdSAP2005LastLodgedEpcIsDownloaded()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = Surveyed("E-LL", server);
                // The lodged row carries the report reference number (RRN) that the register is
                // asked for. The downloaded file is named after that number.
                server.Execute("insert into [Sap - Lodged] ([PropertyCode], [RRN], [LodgedDate], [SAPVersion], [AddedByUser]) values (" + code + ", '0920-0040-0000-0000-0002', @date, 'RdSAP 2005', 0)", new SqlParameter("@date", DateTime.Today));
                screen.LoadFormData(code);
                // The menu's Opening handler runs before the click, as it would when the menu is
                // shown.
                Call(screen, "contextMenuStripRdSAP2005_Opening", null, new CancelEventArgs());
                // The program then opens the file with the desktop's program, which Mono refuses (see the README).
                Record.Exception(() => Answer(() => Click(screen, "viewLastLodgedEPCToolStripMenuItem_Click"), "OK"));
                Assert.Contains("UPRN: E-LL", EnergyReportJobTests.Text(Path.Combine(SystemSettings.TempPath, "0920-0040-0000-0000-0002.pdf")));
            }
        }

        // The download window keeps the whole of a certificate the register sends without a length (chunked).
        [Fact]
        public void DownloadSentWithoutALengthIsSavedWhole()
        {
            // The same free-port step as the constructor gives the HttpListener an address no
            // other test uses.
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            string address = "http://localhost:" + ((IPEndPoint)free.LocalEndpoint).Port + "/";
            free.Stop();
            byte[] certificate = System.Text.Encoding.ASCII.GetBytes("%PDF-1.4 lodged certificate 0920-0040-0000-0000-0003");
            var register = new HttpListener();
            register.Prefixes.Add(address);
            register.Start();
            // Only one request is answered. SendChunked makes the reply carry no Content-Length,
            // so the download must read until the stream ends.
            register.BeginGetContext(r =>
            {
                HttpListenerContext context = register.EndGetContext(r);
                context.Response.ContentType = "application/pdf";
                context.Response.SendChunked = true;
                context.Response.OutputStream.Write(certificate, 0, certificate.Length);
                context.Response.Close();
            }, null);
            // The target path is in the per-instance temp folder and is named after the requested
            // reference number.
            string saved = Path.Combine(SystemSettings.TempPath, "0920-0040-0000-0000-0003.pdf");
            var queue = new FormFileTransfer.FileTransfer();
            queue.AppendDownload(address + "RetrieveReport.aspx?rrn=0920-0040-0000-0000-0003", saved, null);
            using (var window = new FormFileTransfer())
            {
                window.LoadFormData("Lodged certificate", queue, true);
                Answer(() =>
                {
                    window.Show();
                    // Messages are pumped for at most 200 × 50 ms, about ten seconds, or until the
                    // window hides itself after finishing. Answer presses OK on any dialog it
                    // raises meanwhile.
                    for (int i = 0; i < 200 && window.Visible; i++) { Application.DoEvents(); Thread.Sleep(50); }
                }, "OK");
            }
            register.Close();
            // A byte-for-byte match shows no chunk was dropped or left unwritten.
            Assert.Equal(certificate, File.ReadAllBytes(saved));
        }

        // The download window reports a certificate the register cuts short of its length as an error, not as done.
        [Fact]
        public void DownloadCutShortOfItsLengthIsReportedAsAnError()
        {
            // A raw TCP listener is used so the reply can promise more bytes than it sends, which
            // HttpListener would not allow.
            var register = new TcpListener(IPAddress.Loopback, 0);
            register.Start();
            register.BeginAcceptTcpClient(r =>
            {
                using (TcpClient client = register.EndAcceptTcpClient(r))
                {
                    NetworkStream stream = client.GetStream();
                    // The request is read once and discarded; only the reply matters.
                    stream.Read(new byte[4096], 0, 4096);
                    // The header declares 1000 bytes, but the body is far shorter. Disposing the
                    // client then closes the connection before the declared length arrives.
                    byte[] reply = System.Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK\r\nContent-Type: application/pdf\r\nContent-Length: 1000\r\nConnection: close\r\n\r\n%PDF-1.4 lodged certif");
                    stream.Write(reply, 0, reply.Length);
                }
            }, null);
            var queue = new FormFileTransfer.FileTransfer();
            queue.AppendDownload("http://localhost:" + ((IPEndPoint)register.LocalEndpoint).Port + "/RetrieveReport.aspx?rrn=0920-0040-0000-0000-0004", Path.Combine(SystemSettings.TempPath, "0920-0040-0000-0000-0004.pdf"), null);
            using (var window = new FormFileTransfer())
            {
                window.LoadFormData("Lodged certificate", queue, true);
                Answer(() =>
                {
                    window.Show();
                    // The loop waits for the queue item to complete rather than for the window to
                    // hide, since a failed transfer need not close the window.
                    for (int i = 0; i < 200 && !queue[0].Completed; i++) { Application.DoEvents(); Thread.Sleep(50); }
                }, "OK");
            }
            register.Stop();
            Assert.True(queue[0].TransferError);
        }

        // 1a: Copy writes the survey to the ticked properties of the filter.
        [Fact]
        public void RdSAP2005SurveyIsCopiedToTheTickedProperties()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int source = Surveyed("E-CP-1", server);
                Assert.True(FormRdSAP2005Calculate.CalculateSurvey(FormRdSAP2005Calculate.SelectSurvey(source)));
                // Two plain addresses with no survey serve as copy targets. Only E-CP-2 is ticked
                // below, so E-CP-3 must stay without a copy.
                new AddressDao().CreateAddress(new Address { UPRN = "E-CP-2", Address1 = "3 Castle Street" }, server);
                new AddressDao().CreateAddress(new Address { UPRN = "E-CP-3", Address1 = "4 Castle Street" }, server);
                ModuleScreenJobTests.FilterTo("E-CP-", server);
                Utilities.PropertyFilter.AddressItemArray.First(item => item.Text == "E-CP-2").Checked = true;
                screen.LoadFormData(source);
                // OK, Ok and Yes are all listed so every confirmation and notice raised during the
                // copy is accepted whatever its spelling.
                Answer(() => Click(screen, "copyToolStripMenuItem_Click"), "OK", "Ok", "Yes");
                // Each target's count of copied semi-detached rows with CloneType 3 is expected to
                // be 1 for the ticked property and 0 for the unticked one.
                Assert.Equal(new[] { 1, 0 }, new[] { "E-CP-2", "E-CP-3" }.Select(uprn => ConvertAdapter.ToInt32(server.ExecuteScalar(
                    "select count(*) from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [DwellingType2] = 'Semi-detached' and [CloneType] = 3 and [PropertyCode] = " + new AddressDao().SelectAddress(uprn, server).PropertyCode))));
            }
        }

        // 1a: a measure chosen in Edit Improvement Measures is saved as selected.
        [Fact]
        public void RdSAP2005ImprovementMeasureChoiceIsSaved()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlRdSAP2005())
            {
                int code = Surveyed("E-IM", server);
                Assert.True(FormRdSAP2005Calculate.CalculateSurvey(FormRdSAP2005Calculate.SelectSurvey(code)));
                screen.LoadFormData(code);
                string letter = null;
                // This test uses its own timer because the dialog must be changed before Save. The
                // timer stops on first sight of the dialog, so the toggle happens once.
                using (var timer = new System.Windows.Forms.Timer { Interval = 100 })
                {
                    timer.Tick += (s, e) =>
                    {
                        Form dialog = Application.OpenForms.OfType<FormRdSAP2005ImprovementMeasures>().FirstOrDefault(f => f.Visible);
                        if (dialog == null) return;
                        timer.Stop();
                        // The first enabled box is flipped. Its caption plus 1 or 0 records which
                        // measure was chosen and its new state.
                        CheckBox box = FindAll(dialog).OfType<CheckBox>().First(b => b.Enabled);
                        box.Checked = !box.Checked;
                        letter = box.Text + (box.Checked ? "1" : "0");
                        FindAll(dialog).OfType<Button>().First(b => b.Text == "Save").PerformClick();
                    };
                    timer.Start();
                    Click(screen, "toolStripMenuItemEditSAP2005ImprovementMeasures_Click");
                }
                // For a one-letter caption such as A, letter is "A1" or "A0". The column read is
                // then A_Selected, and the expected value is whether the box ended up checked.
                Assert.Equal(letter.Substring(1) == "1", ConvertAdapter.ToBoolean(server.ExecuteScalar("select [" + letter[0] + "_Selected] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [PropertyCode] = " + code)));
            }
        }

        /// <summary>
        /// Writes a non-public instance field found on the object's runtime type. A wrong name
        /// makes GetField return null, and the call then throws.
        /// </summary>
        static void SetField(object form, string name, object value)
        {
            form.GetType().GetField(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).SetValue(form, value);
        }

        // 1h: New clears the CiHA form for a new assessment and lists the saved ones to choose from.
        [Fact]
        public void CiHANewClearsTheFormAndListsTheSavedAssessments()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                // A saved assessment exists beforehand, so the test can check that New lists it.
                server.Execute("insert into [P_CarbonInHomes_Def] ([AssessmentName]) values ('Estate N')");
                form.Show();
                // Half-entered values are typed first, so clearing them is visible after New.
                Field<ComboBox>(form, "AssessmentName").Text = "Half entered";
                Field<Control>(form, "TotalCount").Text = "12";
                Click(form, "btnNew_Click");
                // After New, the saved name is listed, the name box and count read empty and "0",
                // and Delete is disabled.
                Assert.Equal(new object[] { true, "", "0", false }, new object[] { Field<ComboBox>(form, "AssessmentName").Items.Cast<object>().Select(Convert.ToString).Contains("Estate N"),
                    Field<ComboBox>(form, "AssessmentName").Text, Field<Control>(form, "TotalCount").Text, Field<Button>(form, "btnDelete").Enabled });
            }
        }

        // 1h: Delete removes the named CiHA assessment once confirmed.
        [Fact]
        public void CiHADeleteRemovesTheNamedAssessment()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                // Saved as the form saves a potential assessment, no measure chosen.
                string measures = string.Concat("ABCDEFGHIJKLMNOPQRSTUV".Select(m => ", [" + m + "_Selected]"));
                // The 22 letters A to V give 22 selection columns, which the 22 repeated zeros
                // fill. This matches a potential assessment saved with no measure chosen.
                foreach (string name in new[] { "Estate D", "Estate K" })
                    server.Execute("insert into [P_CarbonInHomes_Def] ([AssessmentName], [AssessmentDate], [AssessmentType]" + measures + ") values ('" + name + "', @date, 'Potential Assessment'" + string.Concat(Enumerable.Repeat(", 0", 22)) + ")", new SqlParameter("@date", DateTime.Today));
                form.Show();
                Field<ComboBox>(form, "AssessmentName").Text = "Estate D";
                // The confirmation is answered Yes, so the delete goes ahead.
                Pressing("Yes", () => Click(form, "btnDelete_Click"));
                // Only the named assessment goes. Estate K, saved the same way, remains.
                Assert.Equal(new[] { 0, 1 }, new[] { "Estate D", "Estate K" }.Select(name => ConvertAdapter.ToInt32(server.ExecuteScalar("select count(*) from [P_CarbonInHomes_Def] where [AssessmentName] = '" + name + "'"))));
            }
        }

        // 1h: Delete Dataset removes the chosen actual dataset of the assessment and lists the others.
        [Fact]
        public void CiHADatasetIsDeletedAndTheOthersListed()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                // Both datasets belong to project 9071, so deleting one should leave exactly the
                // other in the list and in the table.
                foreach (string name in new[] { "Actual Data, May", "Actual Data, June" })
                    server.Execute("insert into [P_CarbonInHomes_Results] ([ProjectCode],[DatasetType],[DatasetName]) values (9071, 'Actual Data', '" + name + "')");
                form.Show();
                // The project code is set through reflection, so the form's delete works on the
                // rows inserted above.
                SetField(form, "intProjectCode", 9071);
                Field<ComboBox>(form, "DatasetName").Text = "Actual Data, May";
                Pressing("Yes", () => Click(form, "btnDeleteDataset_Click"));
                Assert.Equal(new[] { "Actual Data, June" }, Field<ComboBox>(form, "DatasetName").Items.Cast<object>().Select(Convert.ToString));
                Assert.Equal(new[] { "Actual Data, June" }, server.GetDataTable("select [DatasetName] from [P_CarbonInHomes_Results] where [ProjectCode] = 9071").Rows.Cast<System.Data.DataRow>().Select(r => (string)r[0]));
            }
        }

        // 1h: View XL writes the assessment's summary spreadsheet (CSV) into its project folder.
        [Fact]
        public void CiHASummarySpreadsheetIsWritten()
        {
            // The current directory is saved so it can be put back. Changing it sends the
            // handler's relative project folder into the per-instance app folder.
            string folder = Directory.CreateDirectory(Path.Combine(data, "app")).FullName, previous = Environment.CurrentDirectory;
            using (var form = new FormRdSAP2009_ALTAZO())
            {
                form.Show();
                SetField(form, "intProjectCode", 9072);
                Field<ComboBox>(form, "AssessmentName").Text = "Estate X";
                Field<ComboBox>(form, "AssessmentType").SelectedItem = "Potential Assessment";
                // The finally block restores the directory even if the handler throws, so later
                // tests resolve paths as before.
                Environment.CurrentDirectory = folder;
                // The program then opens the file with the desktop's program, which Mono refuses (see the README).
                try { Record.Exception(() => Click(form, "btnViewXL_Click")); }
                finally { Environment.CurrentDirectory = previous; }
                // All subfolders are searched, and Single requires exactly one summary file to
                // have been written.
                string file = Directory.GetFiles(folder, "CiHA_Summary.csv", SearchOption.AllDirectories).Single(), summary = File.ReadAllText(file);
                // The summary's parent folder is expected to be named CiHA_ followed by the
                // project code, here 9072.
                Assert.Equal(new object[] { "CiHA_9072", true, true }, new object[] { Path.GetFileName(Path.GetDirectoryName(file)), summary.StartsWith("CARBON IN HOMES ASSESSMENT - SUMMARY"), summary.Contains("Assessment Name : ,Estate X") });
            }
        }
    }
}

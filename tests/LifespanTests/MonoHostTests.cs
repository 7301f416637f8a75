using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Threading;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Forms;
using Xunit;

namespace LifespanTests
{
    // What the Windows host gives the program and Mono lacks: kernel32's INI files, the Access modules,
    // the error window for exceptions that handlers let through.
    public class MonoHostTests
    {
        [DllImport("libc")]
        private static extern int symlink(string target, string link);

        [Fact]
        public void IniValuesWrittenAreReadBack()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".INI");
            IniFile ini = new IniFile(file);
            ini.IniWriteValue("Application Options", "SQLServer", "127.0.0.1,14330");
            ini.IniWriteValue("Access Options", "AccessOptionDescription", "Reports");
            ini.IniWriteValue("Application Options", "SQLServer", "127.0.0.1,15500");

            IniFile again = new IniFile(file);
            Assert.Equal("127.0.0.1,15500", again.IniReadValue("Application Options", "SQLServer"));
            Assert.Equal("Reports", again.IniReadValue("Access Options", "AccessOptionDescription"));
            Assert.Equal("", again.IniReadValue("Access Options", "SQLServer"));
            Assert.Equal(1, File.ReadAllLines(file).Count(l => l.StartsWith("SQLServer=")));
        }

        [Fact]
        public void AccessModulesAreAskedForTheOptionWritten()
        {
            // In the program SYSTEM.INI and the modules share Lifespan.exe's folder; under the test
            // runner the INI goes beside the runner, so the modules' folder links to it.
            string folder = Path.GetDirectoryName(typeof(PropertyAssets).Assembly.Location);
            string log = Path.Combine(folder, "LifespanAccessModules.log");
            File.Delete(log);
            File.Delete(Path.Combine(folder, "SYSTEM.INI"));
            symlink(Path.Combine(Application.StartupPath, "SYSTEM.INI"), Path.Combine(folder, "SYSTEM.INI"));
            PropertyAssets form = (PropertyAssets)FormatterServices.GetUninitializedObject(typeof(PropertyAssets));
            string display = Environment.GetEnvironmentVariable("DISPLAY");
            Environment.SetEnvironmentVariable("DISPLAY", null);  // the modules then answer without a window
            try
            {
                typeof(PropertyAssets).GetMethod("OpenLifeSpan", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { "Component Updating" });
            }
            finally
            {
                Environment.SetEnvironmentVariable("DISPLAY", display);
            }
            for (int i = 0; i < 200 && !File.Exists(log); i++)
                Thread.Sleep(100);

            Assert.Contains("Asked for the module \"Component Updating\"", File.ReadAllText(log));
        }

        [Fact]
        public void AnExceptionAHandlerLetsThroughIsShownInTheErrorWindow()
        {
            // The start's handler, as Program.Main sets it.
            ThreadExceptionEventHandler handler = (ThreadExceptionEventHandler)Delegate.CreateDelegate(typeof(ThreadExceptionEventHandler),
                typeof(PropertyAssets).Assembly.GetType("Lifespan.Program").GetMethod("Application_ThreadException", BindingFlags.NonPublic | BindingFlags.Static));
            string shown = null;
            System.Windows.Forms.Timer close = new System.Windows.Forms.Timer { Interval = 200 };
            close.Tick += (s, e) =>
            {
                FormErrorReporting window = Application.OpenForms.OfType<FormErrorReporting>().FirstOrDefault();
                if (window == null) return;
                shown = window.Controls.OfType<Label>().First().Text;
                window.Close();
            };
            Application.ThreadException += handler;
            try
            {
                using (Form form = new Form())
                {
                    form.Resize += (s, e) => { if (form.Width == 500) throw new InvalidOperationException("The handler failed"); };
                    form.Show();
                    close.Start();
                    form.Width = 500;
                }
            }
            finally
            {
                close.Dispose();
                Application.ThreadException -= handler;
            }

            Assert.Equal("The handler failed", shown);
        }
    }
}

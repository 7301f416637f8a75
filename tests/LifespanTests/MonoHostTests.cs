using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Threading;
using System.Windows.Forms;
using Lifespan;
using Xunit;

namespace LifespanTests
{
    // What the Windows host gives the program and Mono lacks: the Access modules, asked through SYSTEM.INI.
    public class MonoHostTests
    {
        [DllImport("libc")]
        private static extern int symlink(string target, string link);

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
    }
}

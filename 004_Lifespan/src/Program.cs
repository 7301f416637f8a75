using System;
using System.Threading;
using System.Windows.Forms;

namespace Lifespan
{
    internal static class Program
    {
        /// <summary>
        /// Starts Lifespan: the main window opens through the log on dialog.
        /// </summary>
        [STAThread]
        private static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.ThreadException += Application_ThreadException;
            Application.Run(new PropertyAssets(false));
        }

        /// <summary>
        /// An exception that an event handler lets through is shown in the error window and the
        /// program goes on, as the .NET Framework does on Windows (Mono would end the program).
        /// </summary>
        private static void Application_ThreadException(object sender, ThreadExceptionEventArgs e)
        {
            Lifespan.Core.Utilities.HandleException(e.Exception);
        }
    }
}

using System;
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
            Application.Run(new PropertyAssets(false));
        }
    }
}

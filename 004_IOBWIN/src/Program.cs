using System;
using System.Windows.Forms;
using IOB_UT;

namespace IOB_WIN
{
    internal static class Program
    {
        /// <summary>
        /// Avvio applicazione: logger condiviso di baseUtils e finestra principale
        /// </summary>
        [STAThread]
        private static void Main()
        {
            // baseUtils.WritePlain/GetIP log their errors here
            baseUtils.lg = NLog.LogManager.GetLogger("IOB_UT.baseUtils");
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new MainForm());
        }
    }
}

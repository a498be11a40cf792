using System;
using System.Windows.Forms;

namespace CreaDataBaseBF
{
    static class Program
    {
        /// <summary>
        /// Creazione del database; con le quattro cartelle come argomenti (sorgenti, scollegati,
        /// reindicizzati, modificati) apre i parametri iniziali, che le leggono da GetCommandLineArgs.
        /// </summary>
        [STAThread]
        static int Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            if (args.Length >= 4)
            {
                Application.Run(new Frm_ParametriIniziali());
                return 1;
            }
            Frm_ParametriDB frm = new Frm_ParametriDB();
            Application.Run(frm);
            return frm.exitCode;
        }
    }
}

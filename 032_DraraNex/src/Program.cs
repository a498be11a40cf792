using System;
using System.Windows.Forms;

namespace DraraNex
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione.
        /// /live: BFLive is started again on closing; /force: programs and service are closed without asking.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            frmAggiornamenti form = new frmAggiornamenti();
            foreach (string arg in args)
            {
                if (arg.ToLower() == "/live")
                    form.forzaLancioBFLive = true;
                else if (arg.ToLower() == "/force")
                    form.forzaSetup = true;
            }
            Application.Run(form);
        }
    }
}

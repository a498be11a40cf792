using System;
using System.Windows.Forms;

namespace Lanveren.UI
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione: la finestra delle impostazioni di FE GATEWAY.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FormParametri());
        }
    }
}

using System;
using System.Windows.Forms;

namespace Manager
{
    static class Program
    {
        /// <summary>
        /// Punto di ingresso principale dell'applicazione (FrmManager asks for the login itself).
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FrmManager());
        }
    }
}

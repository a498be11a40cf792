using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    /// <summary>
    /// File d'aggiornamento del database, nella cartella del programma, con il nome
    /// "AggiornamentoDB_" + versione del database che producono (nella forma di
    /// ClsFramework.Versione_Double, ad esempio 90100 per la 9.1.0) + ".xml".
    /// </summary>
    public class FilesAggDB
    {
        public const string PREFISSO = "AggiornamentoDB_";

        /// <summary>
        /// Nome del file, relativo a ClsSecurityDB.PATH_APPLICAZIONE.
        /// </summary>
        public string NomeFile { get; set; }

        public double VersioneDouble { get; set; }

        /// <summary>
        /// I file presenti, in ordine di versione crescente.
        /// </summary>
        public static List<FilesAggDB> GetListaFiles()
        {
            List<FilesAggDB> lista = new List<FilesAggDB>();
            string cartella = ClsSecurityDB.PATH_APPLICAZIONE;
            if (!Directory.Exists(cartella))
                return lista;
            foreach (string file in Directory.GetFiles(cartella, PREFISSO + "*.xml"))
            {
                string nome = Path.GetFileName(file);
                string versione = Path.GetFileNameWithoutExtension(nome).Substring(PREFISSO.Length);
                double v;
                if (double.TryParse(versione, NumberStyles.None, CultureInfo.InvariantCulture, out v))
                    lista.Add(new FilesAggDB { NomeFile = nome, VersioneDouble = v });
            }
            return lista.OrderBy(f => f.VersioneDouble).ToList();
        }
    }
}

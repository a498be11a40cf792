using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Management;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public static class ClsFunzioni
    {
        /// <summary>
        /// Data 30/01/2013 Metodo pubblico che permette la definizione della cartella di progetto
        /// </summary>
        /// <param name="cartella">cartella di progetto corrente</param>
        /// <returns>Ritorna la cartella di progetto scelta</returns>
        public static string ImpostaCartella(string cartella)
        {
            FolderBrowserDialog folderBrowserDialog1 = new FolderBrowserDialog();
            folderBrowserDialog1.ShowNewFolderButton = true;
            folderBrowserDialog1.SelectedPath = cartella;
            if (folderBrowserDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                return cartella = folderBrowserDialog1.SelectedPath;
            }
            return cartella;
        }


        /// <summary>
        /// Data 05/02/2013 Metodo per la elaborazione dei percorsi di accesso
        /// </summary>
        /// <param name="path">Percorso di connessione</param>
        /// <returns>Restituisce il percorso correttamente formattato</returns> 
        public static string DequalifyPath(string path)
        {
            if (path.EndsWith("\\"))
            {
                path = path.TrimEnd('\\');
            }
            return path;
        }

        /// <summary>
        /// Data: 18/02/2013 metodo per stabilire se un valore passato è numerico
        /// </summary>
        /// <param name="valore">Valore in input</param>
        /// <returns>Valore in output</returns>
        public static bool IsNumeric(string valore)
        {
            try
            {
                if (valore == null) return false;
                Convert.ToInt64(valore);
                Convert.ToDouble(valore);
                return true;
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Metodo pubblico che restituisce il progressivo documento
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti</param>
        /// <param name="valore">Documento in esame</param>
        /// <returns>Restituisce l'indice della lista</returns>
        /// 
        public static int GetIndex(List<int> listaDocumenti, int valore)
        {
            return listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });
        }

        /// <summary>
        /// Metodo pubblico che restituisce il progressivo documento
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti</param>
        /// <param name="valore">Documento in esame</param>
        /// <returns>Restituisce l'indice della lista</returns>
        /// 
        public static int GetIndex(List<Documento> listaDocumenti, int codiceCategoria, int valore)
        {

            for (int i = 0; i < listaDocumenti.Count; i++)
            {
                if (listaDocumenti[i].idDocumento == valore && listaDocumenti[i].idCategoria == codiceCategoria)
                    return i;
            }
            for (int i = 0; i < listaDocumenti.Count; i++)
            {
                if (listaDocumenti[i].idCategoria == codiceCategoria)
                    return i;
            }

            return -1;
        }

        /// <summary>
        /// Metodo pubblico che restituisce Il progressivo dell'indice documento in base al parametro progressivo documento, se trova il documento ma non esiste
        /// un documento successivo verrà restituito come risultato l'ultimo esistente
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti in esame</param>
        /// <param name="codiceCategoria">Codice categoria sul quale fare i controlli</param>
        /// <param name="valore">Progressivo documento</param>
        /// <param name="bBloccaCategoria">Blocco l'indice successivo alla codiceCategoria</param>
        /// <returns>Ritorna la posizione del documento all'interno della lista</returns>
        public static int GetIndexSuccessivo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);

            if (bBloccaCategoria == false)
            {
                //se sono minore dell' ultimo indice
                if (indice + 1 <= listaDocumenti.Count - 1)
                    return indice + 1;
                //non è cambiata
                else
                    return indice;
            }
            else
            {
                int indicePiuUno = indice + 1;

                if (indicePiuUno > listaDocumenti.Count - 1)
                    return indice;
                else
                {
                    for (int i = indicePiuUno; i < listaDocumenti.Count; i++)
                    {
                        if (listaDocumenti[i].idCategoria == codiceCategoria)
                        {
                            return i; ;
                        }
                    }
                    //non è cambiato
                    return indice;

                }
            }

        }

        /// <summary>
        /// Metodo pubblico che restituisce il prossimo indice di un documento in base al valore
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti</param>
        /// <param name="valore">Valore del documento in esame</param>
        /// <returns>Restituisce l'indice successivo</returns>
        public static int GetIndexSuccessivo(List<int> listaDocumenti, int valore)
        {
            int indice = listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });

            //se sono minore dell' ultimo indice
            if (indice + 1 <= listaDocumenti.Count - 1)
                return indice + 1;
            //non è cambiata
            else
                return indice;

        }


        /// <summary>
        /// Metodo pubblico che restituisce Il progressivo dell'indice documento in base al parametro progressivo documento, se trova il documento ma non esiste
        /// un documento precendente verrà restituito come risultato il primo esistente
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti in esame</param>
        /// <param name="codiceCategoria">Codice categoria sul quale fare i controlli</param>
        /// <param name="valore">Progressivo documento</param>
        /// <param name="bBloccaCategoria">Blocco l'indice successivo alla codiceCategoria</param>
        /// <returns>Ritorna la posizione del documento all'interno della lista</returns>
        public static int GetIndexPrecedente(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);
            if (bBloccaCategoria == false)
            {
                //se sono maggiore di 0 cioè il primo indice
                if (indice - 1 >= 0)
                    return indice - 1;
                //non è cambiata
                else
                    return indice;
            }
            else
            {
                int indiceMenoUno = indice - 1;

                if (indiceMenoUno < 0)
                    return indice;

                for (int i = indiceMenoUno; i >= 0; i--)
                {
                    if (listaDocumenti[i].idCategoria == codiceCategoria)
                    {
                        return i; ;
                    }
                }
                //non è cambiato
                return indice;

            }
        }




        /// <summary>
        /// Metodo pubblico che restituisce il prossimo indice di un documento in base al valore
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti</param>
        /// <param name="valore">Valore del documento in esame</param>
        /// <returns>Restituisce l'indice precedente</returns>
        public static int GetIndexPrecedente(List<int> listaDocumenti, int valore)
        {
            int indice = listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });

            //se sono maggiore di 0 cioè il primo indice
            if (indice - 1 >= 0)
                return indice - 1;
            //non è cambiata
            else
                return indice;

        }


        /// <summary>
        /// Metodo pubblico che restituisce Il progressivo dell'indice documento in base al parametro progressivo documento, se trova il documento ma non esiste
        /// un documento succesivo in questa categoria, verrà restituito come resultato il valore attuale
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti in esame</param>
        /// <param name="codiceCategoria">Codice categoria sul quale fare i controlli</param>
        /// <param name="valore">Progressivo documento</param>
        /// <param name="bBloccaCategoria">Blocco l'indice successivo alla codiceCategoria</param>
        /// <returns>Ritorna la posizione del documento all'interno della lista</returns>
        public static int GetIndexUltimo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            if (bBloccaCategoria == false)
                return listaDocumenti.Count - 1;


            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);

            for (int i = listaDocumenti.Count - 1; i > indice; i--)
            {
                if (listaDocumenti[i].idCategoria == codiceCategoria)
                {
                    return i;
                }
            }

            return indice;
        }


        /// <summary>
        /// Metodo pubblico che restituisce Il progressivo dell'indice documento in base al parametro progressivo documento, se trova il documento ma non esiste
        /// un documento succesivo in questa categoria, verrà restituito come resultato il valore attuale
        /// </summary>
        /// <param name="listaDocumenti">Lista dei documenti in esame</param>
        /// <param name="codiceCategoria">Codice categoria sul quale fare i controlli</param>
        /// <param name="valore">Progressivo documento</param>
        /// <param name="bBloccaCategoria">Blocco l'indice successivo alla codiceCategoria</param>
        /// <returns>Ritorna la posizione del documento all'interno della lista</returns>
        public static int GetIndexPrimo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            if (bBloccaCategoria == false)
                return 0;


            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);

            for (int i = 0; i < indice; i++)
            {
                if (listaDocumenti[i].idCategoria == codiceCategoria)
                {
                    return i; ;
                }
            }

            return indice;
        }

        public static string GetStringaLunghezzaFissa(string valore, int lunghezza, char carattere)
        {
            string ret = valore;

            if (valore.Length < lunghezza)
            {
                ret = valore.PadLeft(lunghezza, carattere);
            }

            return ret;
        }
    }
}

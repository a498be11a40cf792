using System;
using System.Linq;
using System.IO;
using System.Collections.Generic;
using System.Xml.Linq;
using System.Reflection;

namespace Lanveren.BusinessObject.Utilities.Utility
{
    public class queryXml
    {
        public string query { get; set; }
        public List<string> parametri { get; set; }
        private int _ordine;
        public int ordine
        {
            get
            {
                return _ordine;
            }

            set
            {
                _ordine = value;
            }
        }
    }



    /// <summary>
    /// Clase dedicada al trabajo con archivos, aqui vamos a poner todas las funcionalidades posibles para el trabajo de escrituras y lecturas de archivos en disco
    /// </summary>
    public static class clsFile
    {

        public static string GetPathApplicazione()
        {
            string percorso = Assembly.GetExecutingAssembly().Location;
            string[] percorsoApp = percorso.Split('\\');
            string nomeFileAssembly = percorsoApp[percorsoApp.Count() - 1];
            percorso = percorso.Substring(0, percorso.Length - nomeFileAssembly.Length);
            return percorso;


        }

        ///<summary>
        ///Metodo che mi restituisce una List<queryXml>
        ///Questo medoto di input richiede il percorso di dove si trovano i file xml
        ///Serve uno ad uno questo metodo quindi di input solo il path i file devono terminare con .xml sul path verranno cercati tutti i file con questa caratterisitca
        //<summary>
        public static List<queryXml> ReadXml(string Path)
        {
            return ReadXml(Path, "");
        }

        ///<summary>
        ///Metodo che mi restituisce una List<queryXml>
        ///Questo medoto di input richiede il percorso di dove si trovano i file xml un nome della stored
        ///Serve uno ad uno questo metodo, i file devono terminare con .xml sul path verranno cercati tutti i file con questa caratterisitca; 
        ///se non compilo il nome della stored mi cerca la corrispondente estenzione .xml dentro il path passato
        ///<summary>
        public static List<queryXml> ReadXml(string Path, string nomeFile)
        {
            string[] FILES = System.IO.Directory.GetFiles(Path, "*.xml", SearchOption.AllDirectories);

            if (nomeFile != string.Empty)
                FILES = System.IO.Directory.GetFiles(Path, nomeFile, SearchOption.AllDirectories);

            return ReadXml(FILES);

        }

        ///<summary>
        ///Metodo che mi restituisce una List<queryXml>
        ///Questo medoto mi permette di compilare un array di stringhe i singoli file vengono analizzati
        ///Serve per tantissime stored 
        ///<summary>
        public static List<queryXml> ReadXml(string[] filePaths)
        {

            List<queryXml> xml = null;
            IOrderedEnumerable<string> OrdinatoFilePaths = filePaths.OrderBy(s => s);

            foreach (string file in OrdinatoFilePaths)
            {

                List<queryXml> _xml = XDocument.Load(file).Descendants("Query").
                            Select(c => new queryXml
                            {
                                ordine = (c.Attribute("ordine") != null ? Convert.ToInt32(c.Attribute("ordine").Value) : 0),
                                query = c.Element("Text").Value,
                                parametri = c.Elements("Parametri").Elements("parametro").
                                Select(f => f.Value).ToList()
                            }).ToList();

                if (xml == null)
                {
                    xml = _xml;
                }
                else
                {
                    xml = xml.Concat<queryXml>(_xml).ToList();
                }

            }

            return xml;
        }




    }
}

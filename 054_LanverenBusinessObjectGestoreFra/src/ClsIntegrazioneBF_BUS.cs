/*
 * Plain data holders with no behavior beyond storing what callers assign. ClsIntegrazioneBF_BUS
 * carries a set of release, compatibility, flag and path values. Script pairs a script name with a
 * personalization string.
 */
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsIntegrazioneBF_BUS
    {
        public string ArcProc { get; set; }
        public int ID_Rilascio { get; set; }
        public string VersioneBusiness { get; set; }
        public bool Compatibile { get; set; }
        public bool AggiornamentoBloccato { get; set; }
        public string Dettaglio { get; set; }
        public string PathRpt { get; set; }
        public string PathAgg { get; set; }
        public string PathFileAggNumber { get; set; }
        public string PathDllZip { get; set; }
        public string PathImgZip { get; set; }
        public string PathScriptZip { get; set; }
        public string PathRptZip { get; set; }
        public bool Personalizzato { get; set; }
        public bool IsSBC { get; set; }

        /// <summary>
        /// Starts every string as empty, every flag as false and ID_Rilascio as 0. A fresh object
        /// therefore never exposes a null string until a caller assigns one.
        /// </summary>
        public ClsIntegrazioneBF_BUS()
        {
            ArcProc = "";
            ID_Rilascio = 0;
            VersioneBusiness = "";
            Compatibile = false;
            AggiornamentoBloccato = false;
            Dettaglio = "";
            PathRpt = "";
            PathAgg = "";
            PathFileAggNumber = "";
            PathDllZip = "";
            PathImgZip = "";
            PathScriptZip = "";
            PathRptZip = "";
            Personalizzato = false;
            IsSBC = false;
        }

    }
    public class Script
    {
        public string NomeScript { get; set; }
        public string Personalizzazione { get; set; }

        /// <summary>
        /// Stores both arguments as given, with no null or empty checks.
        /// </summary>
        public Script(string _NomeScript, string _Personalizzazione)
        {
            NomeScript = _NomeScript;
            Personalizzazione = _Personalizzazione;
        }
    }
}

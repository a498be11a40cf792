/*
 * Plain holder for one set of acquisition settings, keyed by a profile code and a user string. It
 * carries nullable numeric values, string values and an IsNew flag. Every property only reads or
 * writes its backing field, with no checks or conversions. The second constructor hands a sender
 * to Cls_Base.
 */
using DB = Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Classe di gestione dell'acquisizione
    /// </summary>
    public class ClsAcquisizioneValori : Cls_Base
    {
        #region Variabili
        private const string NomeClasse = "ClsAcquisizioneValoriCorrenti";
        /// <summary>
        /// Nullable, so a setting that was never assigned stays null and can be told apart from an
        /// explicit 0.
        /// </summary>
        private short? codiceProfilo;
        private string utente;
        private short? tipoAcquisizione;
        private short? alimentazione;
        private short? tipoImmagine;
        private int? luminosita;
        private int? contrasto;
        private short? risoluzione;
        /// <summary>
        /// Kept as free strings; nothing in this class limits the values these text settings may
        /// hold.
        /// </summary>
        private string formatoPagina;
        private string deskew;
        private string duplex;
        private string eliminaPagineBianche;
        /// <summary>
        /// Starts true for every new instance and only the IsNew setter changes it, so a caller
        /// that loads stored values has to reset it itself.
        /// </summary>
        private bool isNew = true;
        #endregion Variabili

        #region Costruttori e distruttori

        public ClsAcquisizioneValori() { }

        public ClsAcquisizioneValori(object senderPerGestore) : base(senderPerGestore) { }

        #endregion Costruttori e distruttori

        #region Properties

        public short? CodiceProfilo
        {
            get { return codiceProfilo; }
            set { codiceProfilo = value; }
        }

        public string Utente
        {
            get { return utente; }
            set { utente = value; }
        }

        public short? TipoAcquisizione
        {
            get { return tipoAcquisizione; }
            set { tipoAcquisizione = value; }
        }

        public short? Alimentazione
        {
            get { return alimentazione; }
            set { alimentazione = value; }
        }

        public short? TipoImmagine
        {
            get { return tipoImmagine; }
            set { tipoImmagine = value; }
        }

        public int? Luminosita
        {
            get { return luminosita; }
            set { luminosita = value; }
        }

        public int? Contrasto
        {
            get { return contrasto; }
            set { contrasto = value; }
        }

        public short? Risoluzione
        {
            get { return risoluzione; }
            set { risoluzione = value; }
        }

        public string FormatoPagina
        {
            get { return formatoPagina; }
            set { formatoPagina = value; }
        }

        public string Deskew
        {
            get { return deskew; }
            set { deskew = value; }
        }

        public string Duplex
        {
            get { return duplex; }
            set { duplex = value; }
        }

        public string EliminaPagineBianche
        {
            get { return eliminaPagineBianche; }
            set { eliminaPagineBianche = value; }
        }


        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }
        }


        #endregion Properties
    }
}

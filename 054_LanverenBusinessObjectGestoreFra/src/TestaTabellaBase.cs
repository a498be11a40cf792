/*
 * Wraps a Tabelle model row, a table header made of code, description and several string settings,
 * as a business object. Lookups by description or by key fetch one Tabelle and convert it through
 * GetTestataDB, and GetAllCollection converts every row. Failures inside the lookups and the
 * converter are logged through ClsException.GestException and come back as null. Selected is never
 * read from the model and starts as true on every new instance.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class TestaTabellaBase : Cls_Base
    {

        /// <summary>
        /// Oggetto statico per definire l'origine dell'oggetto
        /// </summary>
        public static object senderStatico;

        #region Costruttori

        public TestaTabellaBase()
        {
        }

        public TestaTabellaBase(object sender) : base(sender)
        {
        }

        #endregion

        #region Variabili

        private const string NomeClasse = "TestaTabellaBase";

        private int? codice;
        private string descrizione;
        private string caricamentoAutomaticoDatiInCategorie;
        private string generale;
        private string schedulazione;
        private string _CodiceOggettoBus;
        private string _IdentificativoAssociazioneMultipla;

        /// <summary>
        /// Variabile che gestisce dal lato client lo stato di selezione di una riga
        /// ---> true: la testata è selezionata, false: la testata non è selezionata
        /// </summary>
        private bool _Selected = true;

        #endregion


        #region Proprietà

        public int? Codice
        {
            get { return codice; }
            set { codice = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        public string CaricamentoAutomaticoDatiInCategorie
        {
            get { return caricamentoAutomaticoDatiInCategorie; }
            set { caricamentoAutomaticoDatiInCategorie = value; }
        }

        public string Generale
        {
            get { return generale; }
            set { generale = value; }
        }

        public string Schedulazione
        {
            get { return schedulazione; }
            set { schedulazione = value; }
        }

        public bool Selected
        {
            get { return _Selected; }
            set { _Selected = value; }
        }

        public string CodiceOggettoBus
        {
            get { return _CodiceOggettoBus; }
            set { _CodiceOggettoBus = value; }
        }

        public string IdentificativoAssociazioneMultipla
        {
            get { return _IdentificativoAssociazioneMultipla; }
            set { _IdentificativoAssociazioneMultipla = value; }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Matches on the description. A missing table is logged as TABELLA_NON_ESISTENTE with
        /// ATTENZIONE severity before null is returned, and a thrown exception is logged as ERRORE
        /// and also returns null.
        /// </summary>
        public static TestaTabellaBase GetByNome(object par_Nome)
        {
            try
            {
                Lanveren.Model.DB.Tabelle tabella = Lanveren.Model.DB.Tabelle.GetByDescrizione(par_Nome);

                if (tabella == null)
                {
                    // Errore!! La tabella non esiste.
                    ClsException.GestException(Utility.enumErrore.TABELLA_NON_ESISTENTE, Utility.enumErrorType.ATTENZIONE);
                    return null;
                }

                return GetTestataDB(tabella);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByNome");
                return null;
            }
        }

        /// <summary>
        /// Unlike GetByNome, a key with no match returns null without logging anything.
        /// </summary>
        public static TestaTabellaBase GetByPk(object par_Codice)
        {
            try
            {
                Lanveren.Model.DB.Tabelle tabella = Lanveren.Model.DB.Tabelle.GetByPk(par_Codice);

                if (tabella == null)
                {
                    return null;
                }

                return GetTestataDB(tabella);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Public converter used by both lookups and by GetAllCollection. A null argument throws
        /// inside the initializer and is caught, so the result is null after logging. Selected
        /// keeps its default of true.
        /// </summary>
        public static TestaTabellaBase GetTestataDB(Lanveren.Model.DB.Tabelle t)
        {
            try
            {
                return new TestaTabellaBase()
                {
                    Codice = t.Codice,
                    Descrizione = t.Descrizione,
                    Generale = t.Generale,
                    CaricamentoAutomaticoDatiInCategorie = t.CaricamentoAutomaticoDatiInCategorie,
                    CodiceOggettoBus = t.CodiceOggettoBus,
                    Schedulazione = t.Schedulazione,
                    IdentificativoAssociazioneMultipla = t.IdentificativoAssociazioneMultipla
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetTestataDB");
                return null;
            }
        }

        /// <summary>
        /// Has no try/catch, so an exception from Tabelle.GetAllCollection reaches the caller. A
        /// row that GetTestataDB fails to convert is added as a null entry, so the list can contain
        /// nulls.
        /// </summary>
        public static TestaTabellaBase_Collection GetAllCollection()
        {
            Lanveren.Model.DB.Tabelle_Collection tabellaColl = Lanveren.Model.DB.Tabelle.GetAllCollection();

            TestaTabellaBase_Collection testataColl = new TestaTabellaBase_Collection();

            foreach (Lanveren.Model.DB.Tabelle t in tabellaColl)
            {
                testataColl.Add(GetTestataDB(t));
            }
            return testataColl;
        }

        #endregion
    }
}

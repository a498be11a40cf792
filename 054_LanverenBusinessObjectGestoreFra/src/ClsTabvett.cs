/*
 * ClsTabvett wraps one tabvett model record in nine properties, converting in both directions
 * through GetDB and ValorizzaRecordByDB and fetching by key through GetByPk. Vettori_Fornitore is
 * a separate lookup: for a company and a numeric code, it returns the record's tb_codforn through
 * an out parameter, together with a bool and an error message. ClsTabvett_Collection is a list
 * type with a paging count.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsTabvett : Cls_Base
    {
        /// <summary>
        /// Static, so one value is shared by all ClsTabvett instances rather than held per object.
        /// </summary>
        public static object senderStatico;
        #region Variabili Private

        private const string NomeClasse = "ClsTabvett";
        private string _codditt;
        private Int16 _tb_codvett;
        private string _tb_desvett;
        private string _tb_desvet2;
        private string _tb_ntelef;
        private string _tb_nfax;
        private string _tb_vettemail;
        private int _tb_codforn;
        private string _tb_iscralb;

        #endregion
        #region Properties
        public string codditt
        {
            get
            {
                return _codditt;
            }

            set
            {
                _codditt = value;
            }
        }
        public Int16 tb_codvett
        {
            get
            {
                return _tb_codvett;
            }

            set
            {
                _tb_codvett = value;
            }
        }
        public string tb_desvett
        {
            get
            {
                return _tb_desvett;
            }

            set
            {
                _tb_desvett = value;
            }
        }
        public string tb_desvet2
        {
            get
            {
                return _tb_desvet2;
            }

            set
            {
                _tb_desvet2 = value;
            }
        }
        public string tb_ntelef
        {
            get
            {
                return _tb_ntelef;
            }

            set
            {
                _tb_ntelef = value;
            }
        }
        public string tb_nfax
        {
            get
            {
                return _tb_nfax;
            }

            set
            {
                _tb_nfax = value;
            }
        }
        public string tb_vettemail
        {
            get
            {
                return _tb_vettemail;
            }

            set
            {
                _tb_vettemail = value;
            }
        }
        public int tb_codforn
        {
            get
            {
                return _tb_codforn;
            }

            set
            {
                _tb_codforn = value;
            }
        }
        public string tb_iscralb
        {
            get
            {
                return _tb_iscralb;
            }

            set
            {
                _tb_iscralb = value;
            }
        }
        #endregion
        #region Costruttori
        public ClsTabvett() { }

        public ClsTabvett(object sender)
            : base(sender)
        {

        }
        #endregion

        #region Metodi Static

        #region Gestione Entita tabvett generata da T4

        public static ClsTabvett GetDB(Model.DB.tabvett db)
        {
            try
            {
                ClsTabvett ris = new ClsTabvett();
                ris.codditt = db.codditt;
                // tb_codvett and tb_codforn are read with .Value, so a record with either column
                // null throws; the catch logs the error and returns null. The whole record is then
                // lost, whereas ClsTabcena.GetDB substitutes zero.
                ris.tb_codvett = db.tb_codvett.Value;
                ris.tb_desvett = db.tb_desvett;
                ris.tb_desvet2 = db.tb_desvet2;
                ris.tb_ntelef = db.tb_ntelef;
                ris.tb_nfax = db.tb_nfax;
                ris.tb_vettemail = db.tb_vettemail;
                ris.tb_codforn = db.tb_codforn.Value;
                ris.tb_iscralb = db.tb_iscralb;
                return ris;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        public Model.DB.tabvett ValorizzaRecordByDB()
        {
            try
            {
                // A new model object is created on each call, and tb_codvett and tb_codforn are
                // always written, so a zero here is stored as zero, not as null.
                Model.DB.tabvett tabvett = new Model.DB.tabvett();
                tabvett.codditt = codditt;
                tabvett.tb_codvett = tb_codvett;
                tabvett.tb_desvett = tb_desvett;
                tabvett.tb_desvet2 = tb_desvet2;
                tabvett.tb_ntelef = tb_ntelef;
                tabvett.tb_nfax = tb_nfax;
                tabvett.tb_vettemail = tb_vettemail;
                tabvett.tb_codforn = tb_codforn;
                tabvett.tb_iscralb = tb_iscralb;
                return tabvett;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }


        #endregion
        #endregion
        #region Application Methods

        public bool Vettori_Fornitore(string codditt, int codVettore, out int conto, ref string msgErrore)
        {
            // Both outputs are reset first, so every failure path leaves conto at -1 and msgErrore
            // holds only this call's message.
            msgErrore = string.Empty;
            conto = -1;
            var aziendaBusiness = ClsFramework.AziendaBusiness;
            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // codditt and codVettore form the key, and the business company serves as the database
            // id.
            Lanveren.Model.DB.tabvett vettoreRec = Lanveren.Model.DB.tabvett.GetByPk(codditt, codVettore, aziendaBusiness);
            if (Object.ReferenceEquals(null, vettoreRec))
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            // A record found without tb_codforn is still a failure: conto stays -1 and false is
            // returned. A record with tb_codforn 4005 instead sets conto to 4005 and returns true.
            if (vettoreRec.tb_codforn.HasValue)
            {
                conto = vettoreRec.tb_codforn.Value;
                return true;
            }
            msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
            return false;
        }

        #region Read Methods

        /// <summary>
        /// Ritorna la Class populata
        /// </summary>
        public ClsTabvett GetByPk(string _codditt, Int16 tb_codvett, string idDb)
        {
            try
            {
                // If the model returns null, GetDB throws on its first access to db, then logs and
                // returns null; exceptions from the model call itself reach the caller through the
                // rethrow below.
                return ClsTabvett.GetDB(Model.DB.tabvett.GetByPk((object)_codditt, (object)tb_codvett, idDb));
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion
        #endregion
    }

    #region Collection
    /// <summary>
    /// Collection di ClsTabvett
    /// </summary>
    [Serializable()]
    public class ClsTabvett_Collection : List<ClsTabvett>
    {
        #region Variabili Private
        private int _totaleRighePerPaginazione;
        #endregion

        #region Costruttori
        public ClsTabvett_Collection() { }

        #endregion

        #region Properties

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}

/*
 * Maps rows of the BUS_CodificaInternaOggetti table to business objects and back. The static
 * lookups (by full key, by CodOggetto, by TipologiaOggetto) read model records and turn each into
 * an instance through GetByDB. They return the results in the nested collection type. Each method
 * catches its own exceptions, passes the text and its method name to ClsException.GestException,
 * and returns null, so a caller gets null on failure but an empty collection when nothing matches.
 * ValorizzaRecordByDB goes the other way, copying the instance fields into a new model record.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

    /// <summary>
    /// Plain holder of one row's values; the properties are pass-through accessors with no checks,
    /// so null or empty codes are accepted as they are.
    /// </summary>
    public class ClsBus_CodificaInternaOggetti : Cls_Base
    {
        const string NomeClasse = "ClsBus_CodificaInternaOggetti";

        private string _CodOggetto;
        private string _TipologiaOggetto;
        private string _CodificaInterna;
        private string _DescrizioneEstesa;
        /// <summary>
        /// Copied from the model record by GetByDB and back by ValorizzaRecordByDB; nothing in this
        /// class reads it otherwise.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// default constructor
        /// </summary>

         public ClsBus_CodificaInternaOggetti()
		{
}

        /// <summary>
        /// constructor with object's sender
        /// </summary>
        /// <param name="sender">usually is 'this'</param>
        public ClsBus_CodificaInternaOggetti(Object sender)
            : base(sender)
        {
        }

        public string CodOggetto
        {
            get
            {
                return this._CodOggetto;
            }
            set
            {
              
                this._CodOggetto = value;
            }
        }

        public string TipologiaOggetto
        {
            get
            {
                return this._TipologiaOggetto;
            }
            set
            {
               
                this._TipologiaOggetto = value;
            }
        }

        public string CodificaInterna
        {
            get
            {
                return this._CodificaInterna;
            }
            set
            {
              
                this._CodificaInterna = value;
            }
        }

        public string DescrizioneEstesa
        {
            get
            {
                return this._DescrizioneEstesa;
            }
            set
            {
          
                this._DescrizioneEstesa = value;
            }
        }

        public bool IsNew
        {
            get
            {
                return this._IsNew;
            }
            set
            {
                  this._IsNew = value;
            }
        }

        /// <summary>
        /// si inizializza leggendo i dati dal database della Business
        /// </summary>
        /// <returns></returns>
        public static ClsBus_CodificaInternaOggetti_Collection GetByPk(Object codOggetto, Object tipologiaOggetto)
        {
            // Any exception from the model lookup or the mapping ends in the catch below, which
            // returns null rather than an empty collection.
            try
            {
                // The lookup uses the full key, so the collection built here has either zero or
                // one element; a missing row gives an empty collection, not null.
                BUS_CodificaInternaOggetti tipiDB = BUS_CodificaInternaOggetti.GetByPk(codOggetto, tipologiaOggetto);
                ClsBus_CodificaInternaOggetti_Collection result = new ClsBus_CodificaInternaOggetti_Collection();
                if (tipiDB != null)
                {
                    // GetByDB can itself return null if mapping fails, in which case a null
                    // element is added.
                    result.Add(ClsBus_CodificaInternaOggetti.GetByDB(tipiDB));
                }
                return result;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        public static ClsBus_CodificaInternaOggetti_Collection GetByCodOggetto(Object codOggetto)
        {
            // Forwards false, so TipologiaOggetto keeps the case it has in the database.
            return GetByCodOggetto(codOggetto, false);
        }

        public static ClsBus_CodificaInternaOggetti_Collection GetByCodOggetto(Object codOggetto, bool bToLower)
        {

            try
            {
                BUS_CodificaInternaOggetti_Collection tipiDB = BUS_CodificaInternaOggetti.GetByCodOggetto(codOggetto);
                ClsBus_CodificaInternaOggetti_Collection result = new ClsBus_CodificaInternaOggetti_Collection();
                if (tipiDB != null)
                {
                    // A null result from the model layer is treated like no rows and yields an
                    // empty collection.
                    foreach (BUS_CodificaInternaOggetti tipo in tipiDB)
                    {
                        // bToLower only affects TipologiaOggetto; DescrizioneEstesa is built
                        // before the lowering and keeps the original case.
                        result.Add(ClsBus_CodificaInternaOggetti.GetByDB(tipo, bToLower));
                    }
                }
                return result;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByCodOggetto");
                return null;
            }
        }

        public static ClsBus_CodificaInternaOggetti_Collection GetByTipologiaOggetto(Object TipologiaOggetto)
        {
            try
            {
                BUS_CodificaInternaOggetti_Collection tipiDB = BUS_CodificaInternaOggetti.GetByTipologiaOggetto(TipologiaOggetto);
                ClsBus_CodificaInternaOggetti_Collection result = new ClsBus_CodificaInternaOggetti_Collection();
                if (tipiDB != null)
                {
                    foreach (BUS_CodificaInternaOggetti tipo in tipiDB)
                    {
                        // This lookup never lowercases TipologiaOggetto, since it uses the
                        // one-argument GetByDB.
                        result.Add(ClsBus_CodificaInternaOggetti.GetByDB(tipo));
                    }
                }
                return result;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByTipologiaOggetto");
                return null;
            }
        }


        /// <summary>
        /// List of instances returned by the lookups; the extra paging total is never set by the
        /// methods in this class, so it stays 0 for the collections they build.
        /// </summary>
        [Serializable]
        public class ClsBus_CodificaInternaOggetti_Collection : List<ClsBus_CodificaInternaOggetti>
        {
            private int _totaleRighePerPaginazione;

            public ClsBus_CodificaInternaOggetti_Collection()
            {

            }

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        #region Funzioni di utilità

        private static ClsBus_CodificaInternaOggetti GetByDB(Lanveren.Model.DB.BUS_CodificaInternaOggetti tipiBUS_ConnessioniDB)
        {
            return GetByDB(tipiBUS_ConnessioniDB, false);
        }

        /// <summary>
        /// Builds an instance from a model record; a null record, or a null TipologiaOggetto with
        /// bTolower set, throws here and ends in the catch, which returns null.
        /// </summary>
        private static ClsBus_CodificaInternaOggetti GetByDB(Lanveren.Model.DB.BUS_CodificaInternaOggetti tipiBUS_ConnessioniDB, bool bTolower)
        {
            try
            {
                ClsBus_CodificaInternaOggetti tipiBUS_Connessioni =
                    new ClsBus_CodificaInternaOggetti();
                tipiBUS_Connessioni.CodOggetto = tipiBUS_ConnessioniDB.CodOggetto;
                tipiBUS_Connessioni.CodificaInterna = tipiBUS_ConnessioniDB.CodificaInterna;
                // The description is prefixed with the type and a dash; for TipologiaOggetto "X"
                // and DescrizioneEstesa "Y" the result is "X - Y".
                tipiBUS_Connessioni.DescrizioneEstesa = tipiBUS_ConnessioniDB.TipologiaOggetto + " - " + tipiBUS_ConnessioniDB.DescrizioneEstesa;
                tipiBUS_Connessioni.IsNew = tipiBUS_ConnessioniDB.IsNew;
                tipiBUS_Connessioni.TipologiaOggetto = tipiBUS_ConnessioniDB.TipologiaOggetto;
                // The lowering runs after the description is composed, so with "X" and "Y" the
                // type becomes "x" while the description stays "X - Y".
                if (bTolower) {
                    tipiBUS_Connessioni.TipologiaOggetto = tipiBUS_Connessioni.TipologiaOggetto.ToLower();
                }
                return tipiBUS_Connessioni;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByDB");
                return null;
            }
        }

        /// <summary>
        /// Copies the current field values into a new model record; DescrizioneEstesa goes across
        /// as held, so for an instance built by GetByDB it still carries the "type - " prefix.
        /// </summary>
        private BUS_CodificaInternaOggetti ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.BUS_CodificaInternaOggetti
                {
                    CodificaInterna = this._CodificaInterna,
                    CodOggetto = this._CodOggetto,
                    DescrizioneEstesa = this._DescrizioneEstesa,
                    IsNew = this._IsNew,
                    TipologiaOggetto = this._TipologiaOggetto
                };
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        #endregion
    }
}

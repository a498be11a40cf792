/*
 * Converts a workflow activity between this business object and the WF_Attivita database record,
 * copying the same field set in both directions through GetDB and ValorizzaRecordByDB. Insert
 * gives the object the next id (the table's current maximum plus one), saves the record, then
 * looks up the matching WF_Mod_Corpo body. If that body names a stored procedure, Insert records
 * the name and, when EseguiStoreWmc is set, runs it through clsWF_MManage. The static readers
 * fetch database collections, mostly scoped to ClsFramework.CodiceDitta, and wrap each record with
 * GetDB. The collection class saves many activities in one batch, numbering ids from a single
 * GetMax read.
 */
#region USING DIRECTIVES

using System;
using System.Collections.Generic;
using Lanveren.Model;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

#endregion

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Workflow activity built on Cls_Base. The two constructors differ only in the sender passed
    /// to the base and in the default of EseguiStoreWmc, which decides whether Insert runs the
    /// body's stored procedure.
    /// </summary>
    public class ClsWF_Attivita : Cls_Base
    {
        public static Object senderStatico = null;
        private const string NomeClasse = "ClsWF_Attivita";

        #region PROPRIETA

        #region PRIVATE

        /// <summary>
        /// Not nullable, unlike the parent id; GetDB turns a null database id into 0.
        /// </summary>
        private int _IdAttivitaWorkFlow;
        private Nullable<int> _IdAttivitaWorkFlowPadre;
        private String _CodiceDitta;
        private Nullable<int> _wmt_Codice;
        private Nullable<int> _codiceFascicolo;
        private Nullable<int> _wmc_codice;
        private Nullable<DateTime> _dataCreazione;
        private Nullable<DateTime> _dataPrevistaChiusura;
        private Nullable<DateTime> _dataChiusura;
        private String _CodGruppoInCarico;
        private String _UtenteChiusura;
        private String _UtenteApertura;
        private String _Stato;
        private String _NotePerRespinta;
        private String _NoteUtente;
        /// <summary>
        /// Copied to and from the record, and read by InsertUpdateAll to decide which items get a
        /// freshly numbered id.
        /// </summary>
        private bool _IsNew;
        private Nullable<int> _wmc_CodicePadre;
        private Nullable<DateTime> _DataUtente1;
        private Nullable<DateTime> _DataUtente2;
        private String _NoteUtente2;
        /// <summary>
        /// Filled by Insert with the body's stored procedure name whenever one exists, even when
        /// EseguiStoreWmc is false and the procedure is not run; neither GetDB nor
        /// ValorizzaRecordByDB copies it.
        /// </summary>
        private String _NomeStoreWmc;
        /// <summary>
        /// True after the parameterless constructor and false after the sender constructor; it is
        /// not stored in the record.
        /// </summary>
        private bool _EseguiStoreWmc;
        #endregion


        #region PUBLIC
        /// <summary>
        /// GetDB uses this constructor, so every object loaded from the database starts with
        /// EseguiStoreWmc true.
        /// </summary>
        public ClsWF_Attivita()
        {
            _EseguiStoreWmc = true;
        }

        /// <summary>
        /// Hands the sender to Cls_Base and turns procedure execution off, so Insert on such an
        /// object only fills NomeStoreWmc unless the caller sets EseguiStoreWmc back to true.
        /// </summary>
        public ClsWF_Attivita(Object senderPerGestore)
            : base(senderPerGestore)
        {
            _EseguiStoreWmc = false;
        }

        public int IdAttivitaWorkFlow
        {
            get { return _IdAttivitaWorkFlow; }
            set { _IdAttivitaWorkFlow = value; }
        }

        public Nullable<int> IdAttivitaWorkFlowPadre
        {
            get { return _IdAttivitaWorkFlowPadre; }
            set { _IdAttivitaWorkFlowPadre = value; }
        }

        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public Nullable<int> wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }

        public Nullable<int> codiceFascicolo
        {
            get { return _codiceFascicolo; }
            set { _codiceFascicolo = value; }
        }

        public Nullable<int> wmc_codice
        {
            get { return _wmc_codice; }
            set { _wmc_codice = value; }
        }

        public Nullable<DateTime> dataCreazione
        {
            get { return _dataCreazione; }
            set { _dataCreazione = value; }
        }

        public Nullable<DateTime> dataPrevistaChiusura
        {
            get { return _dataPrevistaChiusura; }
            set { _dataPrevistaChiusura = value; }
        }

        public Nullable<DateTime> dataChiusura
        {
            get { return _dataChiusura; }
            set { _dataChiusura = value; }
        }

        public String CodGruppoInCarico
        {
            get { return _CodGruppoInCarico; }
            set { _CodGruppoInCarico = value; }
        }

        public String UtenteChiusura
        {
            get { return _UtenteChiusura; }
            set { _UtenteChiusura = value; }
        }

        public String UtenteApertura
        {
            get { return _UtenteApertura; }
            set { _UtenteApertura = value; }
        }

        public String Stato
        {
            get { return _Stato; }
            set { _Stato = value; }
        }

        public String NotePerRespinta
        {
            get { return _NotePerRespinta; }
            set { _NotePerRespinta = value; }
        }

        public String NoteUtente
        {
            get { return _NoteUtente; }
            set { _NoteUtente = value; }
        }

        public Nullable<int> wmc_CodicePadre
        {
            get { return _wmc_CodicePadre; }
            set { _wmc_CodicePadre = value; }
        }

        /// <summary>
        /// Auto-property with no backing field, yet mapped both ways like the others.
        /// </summary>
        public String DescrizioneFascicolo
        {
            get;
            set;
        }

        public Nullable<DateTime> DataUtente1
        {
            get { return _DataUtente1; }
            set { _DataUtente1 = value; }
        }

        public Nullable<DateTime> DataUtente2
        {
            get { return _DataUtente2; }
            set { _DataUtente2 = value; }
        }

        public String NoteUtente2
        {
            get { return _NoteUtente2; }
            set { _NoteUtente2 = value; }
        }

        /// <summary>
        /// Read it after Insert to learn which procedure the body names; null means the body names
        /// none or Insert has not run.
        /// </summary>
        public string NomeStoreWmc
        {
            get { return _NomeStoreWmc; }
            set { _NomeStoreWmc = value; }
        }

        public bool EseguiStoreWmc
        {
            get { return _EseguiStoreWmc; }
            set { _EseguiStoreWmc = value; }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }


        #endregion

        #endregion PROPRIETA

        #region METODI

        #region PUBBLICI

        /// <summary>
        /// Inizializza automaticamente la classe con i parametri della classe DB
        /// </summary>
        /// <param name="db"></param>
        /// <returns></returns>
        static public ClsWF_Attivita GetDB(Lanveren.Model.DB.WF_Attivita db)
        {
            // A null db throws inside this try, so the error is logged and null is returned rather
            // than thrown.
            try
            {
                // NomeStoreWmc and EseguiStoreWmc are not set here, so the result has a null
                // procedure name and EseguiStoreWmc true from the parameterless constructor.
                return new ClsWF_Attivita()
                {
                    IdAttivitaWorkFlow = db.IdAttivitaWorkFlow.GetValueOrDefault(),
                    IdAttivitaWorkFlowPadre = db.IdAttivitaWorkFlowPadre,
                    CodiceDitta = db.CodiceDitta,
                    wmt_Codice = db.wmt_Codice,
                    wmc_CodicePadre = db.wmc_CodicePadre,
                    codiceFascicolo = db.codiceFascicolo,
                    wmc_codice = db.wmc_codice,
                    dataCreazione = db.dataCreazione,
                    dataPrevistaChiusura = db.dataPrevistaChiusura,
                    dataChiusura = db.dataChiusura,
                    CodGruppoInCarico = db.CodGruppoInCarico,
                    UtenteChiusura = db.UtenteChiusura,
                    UtenteApertura = db.UtenteApertura,
                    Stato = db.Stato,
                    NotePerRespinta = db.NotePerRespinta,
                    NoteUtente = db.NoteUtente,
                    DescrizioneFascicolo = db.DescrizioneFascicolo,
                    DataUtente1 = db.DataUtente1,
                    DataUtente2 = db.DataUtente2,
                    NoteUtente2 = db.NoteUtente2,
                    IsNew = db.IsNew
                };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Carica un DB a partire dai valori della classe
        /// </summary>
        /// <returns></returns>
        public Lanveren.Model.DB.WF_Attivita ValorizzaRecordByDB()
        {
            try
            {
                // A new record is built on each call, so it is a snapshot of the current field
                // values; later changes to this object do not reach it.
                return new Lanveren.Model.DB.WF_Attivita
                {
                    IdAttivitaWorkFlow = this.IdAttivitaWorkFlow,
                    IdAttivitaWorkFlowPadre = this.IdAttivitaWorkFlowPadre,
                    CodiceDitta = this.CodiceDitta,
                    wmt_Codice = this.wmt_Codice,
                    codiceFascicolo = this.codiceFascicolo,
                    wmc_codice = this.wmc_codice,
                    wmc_CodicePadre = this.wmc_CodicePadre,
                    dataCreazione = this.dataCreazione,
                    dataPrevistaChiusura = this.dataPrevistaChiusura,
                    dataChiusura = this.dataChiusura,
                    CodGruppoInCarico = this.CodGruppoInCarico,
                    UtenteChiusura = this.UtenteChiusura,
                    UtenteApertura = this.UtenteApertura,
                    Stato = this.Stato,
                    NotePerRespinta = this.NotePerRespinta,
                    NoteUtente = this.NoteUtente,
                    DescrizioneFascicolo = this.DescrizioneFascicolo,
                    DataUtente1 = this.DataUtente1,
                    DataUtente2 = this.DataUtente2,
                    NoteUtente2 = this.NoteUtente2,
                    IsNew = this.IsNew
                };
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        private bool Valida()
        {
            int iRis = 1;

            return iRis > 0;
        }

        private bool ValidaCancellazione()
        {
            int iRis = 1;

            return iRis > 0;
        }


        /// <summary>
        /// Returns the result of the record's Insert, or -1 when Valida fails or any step throws.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (!Valida())
                    return -1;

                //Incremento l'Id manualmente
                this.IdAttivitaWorkFlow = Lanveren.Model.DB.WF_Attivita.GetMax() + 1;

                // The id assigned just above must be set before this copy, since the record takes
                // its id from this object. Example: if GetMax returns 41, the new row gets 42.
                Lanveren.Model.DB.WF_Attivita dBase = this.ValorizzaRecordByDB();
                int ris = dBase.Insert();
                // The id is read back from the saved record and passed to the stored procedure
                // below.
                int _idAttivita = System.Convert.ToInt32(dBase.IdAttivitaWorkFlow);
                // The body is looked up by the saved record's NN_wmc_codice and NN_wmt_Codice,
                // which links the activity to its model step.
                Lanveren.Model.DB.WF_Mod_Corpo corpo = Model.DB.WF_Mod_Corpo.GetByPk(dBase.NN_wmc_codice, dBase.NN_wmt_Codice);
                // Only a body that names a procedure leads to any further work; otherwise Insert
                // ends with ris.
                if (corpo.wmc_NomeSP != null)
                // la procedura stoccata !! la eseguiamo
                {
                    // Set before the EseguiStoreWmc test, so the name is available to the caller
                    // whether or not the procedure runs here.
                    NomeStoreWmc = corpo.wmc_NomeSP;
                    if (EseguiStoreWmc)
                    {
                        var clsErrorW = new clsWF_MManage();
                        // The procedure receives the new activity id together with its name.
                        clsErrorW.EseguiSpTask(_idAttivita, corpo.wmc_NomeSP);
                    }
                }
                return ris;
            }
            catch (Exception ex)
            {
                // The catch also covers the body lookup and procedure steps, so a failure there
                // yields -1 even after the record's Insert has returned.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
            }
            return -1;
        }

        /// <summary>
        /// Reports failure through strError instead of ClsException; the message is appended with
        /// +=, so earlier text in strError is kept. The value returned by the record's Update is
        /// not examined, so true only means no exception was thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                if (!Valida())
                    return false;

                Lanveren.Model.DB.WF_Attivita dBase = this.ValorizzaRecordByDB();
                dBase.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Unlike the overload above, this passes on the record's Update result and logs
        /// exceptions, returning -1.
        /// </summary>
        public int Update()
        {
            try
            {
                if (!Valida())
                    return -1;

                Lanveren.Model.DB.WF_Attivita dBase = this.ValorizzaRecordByDB();
                return dBase.Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }


        /// <summary>
        /// Delete del record corrente
        /// </summary>
        /// <returns>Errore: -1</returns>
        public int Delete()
        {
            try
            {
                if (!ValidaCancellazione())
                    return -1;

                // The whole object is copied into a record before deleting, so IdAttivitaWorkFlow
                // must hold the target row's id.
                Lanveren.Model.DB.WF_Attivita dBase = this.ValorizzaRecordByDB();

                return dBase.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Reperisce il record della tabella e lo inizializza nella classe
        /// </summary>
        /// <param name="Codice"></param>
        /// <returns></returns>
        static public ClsWF_Attivita GetByPk(Object Codice)
        {
            try
            {
                // Codice is passed through untouched to the database layer.
                Lanveren.Model.DB.WF_Attivita db = Lanveren.Model.DB.WF_Attivita.GetByPk(Codice);
                if (db != null)
                    return GetDB(db);

                // A missing row and a caught exception both give null, so callers cannot tell them
                // apart from the result.
                return null;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        static public ClsWF_Attivita_Collection GetAll(bool bOrderDesc, int itop, bool bSoloAperte, bool bAllUtenti)
        {

            try
            {
                var utweb = "";
                bool isSuperUtente;
                // Fills isSuperUtente for the current user; it is passed with ClsFramework.Login
                // so the database layer can choose which users' activities to return.
                ClsUtenti.IsSuperUtenteWorkFlow(out isSuperUtente, out utweb);
                // bOrderDesc and itop set ordering and row limit, bSoloAperte and bAllUtenti
                // narrow the set, and the company code comes from ClsFramework.
                Lanveren.Model.DB.WF_Attivita_Collection colTemp = Lanveren.Model.DB.WF_Attivita.GetAllCollection_Ord(ClsFramework.CodiceDitta, bOrderDesc, itop, isSuperUtente, ClsFramework.Login, bSoloAperte, bAllUtenti);

                // When the database returns no collection the result is an empty collection, so
                // null from this method only signals an exception.
                ClsWF_Attivita_Collection result = new ClsWF_Attivita_Collection();
                if (colTemp != null)
                {
                    if (colTemp != null)
                    {
                        foreach (Lanveren.Model.DB.WF_Attivita dB in colTemp)
                        {
                            result.Add(ClsWF_Attivita.GetDB(dB));
                        }
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAll");
                return null;
            }
        }

        static public ClsWF_Attivita_Collection GetAperteByCodFascicoloCodFlussoCodAttivita(object codFlusso, object CodFascicolo, object CodAttivita)
        {

            try
            {
                // The database method takes the fascicolo code before the flow code, so the
                // arguments are passed in a different order than this method's parameters.
                Lanveren.Model.DB.WF_Attivita_Collection colTemp = Lanveren.Model.DB.WF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(ClsFramework.CodiceDitta, CodFascicolo, codFlusso, CodAttivita);

                ClsWF_Attivita_Collection result = new ClsWF_Attivita_Collection();
                if (colTemp != null)
                {
                    if (colTemp != null)
                    {
                        foreach (Lanveren.Model.DB.WF_Attivita dB in colTemp)
                        {
                            result.Add(ClsWF_Attivita.GetDB(dB));
                        }
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAperteByCodFascicoloCodFlussoCodAttivita");
                return null;
            }
        }

        static public ClsWF_Attivita_Collection GetAperteByCodFascicoloCodFlusso(object codFlusso, object CodFascicolo)
        {

            try
            {
                // Here the flow code is passed before the fascicolo code, matching this method's
                // own parameter order.
                Lanveren.Model.DB.WF_Attivita_Collection colTemp = Lanveren.Model.DB.WF_Attivita.GetAperteByCodFascicoloCodFlusso(ClsFramework.CodiceDitta, codFlusso, CodFascicolo);

                ClsWF_Attivita_Collection result = new ClsWF_Attivita_Collection();
                if (colTemp != null)
                {
                    if (colTemp != null)
                    {
                        foreach (Lanveren.Model.DB.WF_Attivita dB in colTemp)
                        {
                            result.Add(ClsWF_Attivita.GetDB(dB));
                        }
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAperteByCodFascicoloCodFlusso");
                return null;
            }
        }

        static public ClsWF_Attivita_Collection GetBywmc_codice(int _codAttivitaWF)
        {
            try
            {
                // No company code is passed here, unlike the other readers, so the filter is the
                // activity code alone.
                Lanveren.Model.DB.WF_Attivita_Collection colTemp = Lanveren.Model.DB.WF_Attivita.GetBywmc_codice(_codAttivitaWF);

                ClsWF_Attivita_Collection result = new ClsWF_Attivita_Collection();
                if (colTemp != null)
                {
                    if (colTemp != null)
                    {
                        foreach (Lanveren.Model.DB.WF_Attivita dB in colTemp)
                        {
                            result.Add(ClsWF_Attivita.GetDB(dB));
                        }
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBywmc_codice");
                return null;
            }
        }

        static public ClsWF_Attivita_Collection GetByCodFascicolo(int _codFascicolo)
        {
            try
            {
                // Filters by company code and fascicolo code.
                Lanveren.Model.DB.WF_Attivita_Collection colTemp = Lanveren.Model.DB.WF_Attivita.GetByCodFascicolo(ClsFramework.CodiceDitta, _codFascicolo);

                ClsWF_Attivita_Collection result = new ClsWF_Attivita_Collection();
                if (colTemp != null)
                {
                    if (colTemp != null)
                    {
                        foreach (Lanveren.Model.DB.WF_Attivita dB in colTemp)
                        {
                            result.Add(ClsWF_Attivita.GetDB(dB));
                        }
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodFascicolo");
                return null;
            }
        }


        /// <summary>
        /// Returns the integer value of the WF_TASK_ABILITA_EDITING_DATE parameter for the current
        /// company and login. Example: a stored value of "1" gives 1, while a missing or
        /// non-numeric value such as "abc" gives 0.
        /// </summary>
        static public int LeggiParametri_WF_TASK_ABILITA_EDITING_DATE()
        {
            // se il parametro N°76 = 1 allora possono forzare la data di chiusura della Task..

            string pValue;


            // GetValore leaves pValue through its out parameter, checked for null below before
            // parsing.
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.WF_TASK_ABILITA_EDITING_DATE, ClsFramework.CodiceDitta, ClsFramework.Login, out pValue);
            int i_pValue;

            if (pValue != null)
            {
                if (int.TryParse(pValue, out i_pValue))
                    return i_pValue;
            }
            
            // Se il parametro non viene trovato o non è numerico
            // restituisce zero..
            return 0;
        }

        #endregion

        #endregion METODI
    }


    /// <summary>
    /// Serializable list of activities with batch save methods on top of List.
    /// </summary>
    [Serializable]
    public class ClsWF_Attivita_Collection : List<ClsWF_Attivita>
    {
        #region PROPRIETA

        #region PRIVATE
        /// <summary>
        /// Carries a total row count for paging alongside the list; nothing in this class computes
        /// or reads it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion

        #region PUBLIC
        public ClsWF_Attivita_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }


        #endregion

        #endregion PROPRIETA

        #region METODI

        #region PUBBLICI



        /// <summary>
        /// inserisce tutti i record in una transazione.
        /// </summary>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool InsertAll(out string errore)
        {
            // errore is cleared first so it is empty on success.
            errore = "";
            try
            {
                Lanveren.Model.DB.WF_Attivita_Collection colDB = new Model.DB.WF_Attivita_Collection();
                // GetMax is read once and the counter grows locally, so ids are consecutive.
                // Example: a maximum of 10 and three items gives ids 11, 12 and 13.
                int maxID = Lanveren.Model.DB.WF_Attivita.GetMax();
                foreach (ClsWF_Attivita item in this)
                {
                    maxID++;
                    // Every item gets a new id, whatever id or IsNew flag it had, and the business
                    // objects keep these ids after the call.
                    item.IdAttivitaWorkFlow = maxID;
                    Lanveren.Model.DB.WF_Attivita dBase = item.ValorizzaRecordByDB();
                    ((List<Lanveren.Model.DB.WF_Attivita>)colDB).Add(dBase);
                }
                // All records are written before any stored procedure runs.
                colDB.InserAll();
                // For each saved record the body is looked up and its procedure, if named, is run.
                // Unlike Insert, EseguiStoreWmc is not checked and NomeStoreWmc is not filled.
                foreach (Lanveren.Model.DB.WF_Attivita item in colDB)
                {
                    int _idAttivita = System.Convert.ToInt32(item.IdAttivitaWorkFlow);
                    Lanveren.Model.DB.WF_Mod_Corpo corpo = Model.DB.WF_Mod_Corpo.GetByPk(item.NN_wmc_codice, item.NN_wmt_Codice);
                    // A clsWF_MManage instance is created for every record, even when the body
                    // names no procedure.
                    var clsErrorW = new  clsWF_MManage();
                    if (corpo.wmc_NomeSP != null)
                    { clsErrorW.EseguiSpTask(_idAttivita, corpo.wmc_NomeSP); }
                }
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text goes back to the caller instead of ClsException; a
                // failure in the procedure loop returns false after InserAll has already run.
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Saves a mix of new and existing activities in one batch without running any stored
        /// procedure.
        /// </summary>
        public bool InsertUpdateAll(out string errore)
        {
            errore = "";
            try
            {
                Lanveren.Model.DB.WF_Attivita_Collection colDB = new Model.DB.WF_Attivita_Collection();
                // Ids are numbered from one GetMax read, but only for new items.
                int maxID = Lanveren.Model.DB.WF_Attivita.GetMax();
                foreach (ClsWF_Attivita item in this)
                {
                    // Only items flagged IsNew get an id; the others keep theirs so the batch can
                    // update them. Example: with a maximum of 20 and items new, existing 5, new,
                    // the ids become 21, 5 and 22.
                    if (item.IsNew)
                    {
                        maxID++;
                        item.IdAttivitaWorkFlow = maxID;
                    }
                    Lanveren.Model.DB.WF_Attivita dBase = item.ValorizzaRecordByDB();
                    ((List<Lanveren.Model.DB.WF_Attivita>)colDB).Add(dBase);
                }
                // Each record is sent with the IsNew value copied by ValorizzaRecordByDB; IsNew is
                // not reset on the business objects afterwards.
                colDB.InsertUpdateAll();
                return true;
            }
            catch (Exception ex)
            {
                // Any failure, including in GetMax, returns false with the full exception text in
                // errore.
                errore = ex.ToString();
                return false;
            }
        }

        #endregion

        #endregion METODI
    }
}

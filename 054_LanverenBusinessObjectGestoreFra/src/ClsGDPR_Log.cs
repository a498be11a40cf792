/*
 * Represents one GDPR audit log entry and moves it between the GDPR_Log data-layer entity and the
 * application. It follows the same pattern as the other business objects: ValorizzaRecord builds
 * an entity for Insert, Update and Delete, and ValorizzaClasseByDB maps each fetched entity into a
 * ClsGDPR_Log_Collection. Static helpers run a multi-filter query and list the distinct values of
 * single columns. InsertLogChiudi and InsertLogEvento write entries straight through the data
 * layer using session values from ClsFramework, but only after checking that the GDPR module is
 * licensed and switched on. Write failures come back through a ref string, while read failures are
 * logged and returned as null.
 */
using System;

using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsGDPR_Log : Cls_Base
    {

        #region Members

        private const string NomeClasse = "ClsGDPR_Log";

        #region Log

        private int _id;
        #endregion

        private string _Login = "";
        private string _Evento = "";
        private string _Note = "";
        private string _CodiceDitta = "";
        private int _categoria;
        private int _idCampo;
        private string _NomeFileCancellato = "";
        private string _Origine = "";
        private string _NomePC;
        private string _NomeProgramma;
        private string _IdMacchina;
        /// <summary>
        /// Filled only when reading from the data layer; ValorizzaRecord does not copy it, so
        /// setting it has no effect on writes.
        /// </summary>
        private string _descrizioneCategoria;
        #endregion

        /// <summary>
        /// Nullable, so an entry without a timestamp passes through unchanged in both directions.
        /// </summary>
        private DateTime? _Data;

        #region Proprieta
        public int id
        {
            get { return _id; }
            set { _id = value; }
        }

        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        public string Evento
        {
            get { return _Evento; }
            set { _Evento = value; }
        }

        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public int categoria
        {
            get { return _categoria; }
            set { _categoria = value; }
        }

        public int idCampo
        {
            get { return _idCampo; }
            set { _idCampo = value; }
        }

        public string NomeFileCancellato
        {
            get { return _NomeFileCancellato; }
            set { _NomeFileCancellato = value; }
        }

        public string Origine
        {
            get { return _Origine; }
            set { _Origine = value; }
        }

        public string NomePC
        {
            get { return _NomePC; }
            set { _NomePC = value; }
        }

        public string NomeProgramma
        {
            get { return _NomeProgramma; }
            set { _NomeProgramma = value; }
        }

        public string IdMacchina
        {
            get { return _IdMacchina; }
            set { _IdMacchina = value; }
        }

        public string DescrizioneCategoria
        {
            get { return _descrizioneCategoria; }
            set { _descrizioneCategoria = value; }
        }

        public DateTime? Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        #endregion

        #region Costruttori

        public ClsGDPR_Log() : base()
        {
        }

        public ClsGDPR_Log(Object senderPerGestore): base (senderPerGestore)
        {   
        }
        #endregion

        #region private Methods
        /// <summary>
        /// Copies every stored column, id and the nullable Data included, into a new entity each
        /// time it is called.
        /// </summary>
        private GDPR_Log ValorizzaRecord()
        {
            return new GDPR_Log
                       {
                           id = _id,
                           Login = Login,
                           Evento = Evento,
                           Note = Note,
                           CodiceDitta = CodiceDitta,
                           categoria = categoria,
                           idCampo = idCampo,
                           NomeFileCancellato = NomeFileCancellato,
                           Origine = Origine,
                           NomePC = NomePC,
                           NomeProgramma = NomeProgramma,
                           Data = Data,
                           IdMacchina = IdMacchina,

                       };
        
        }

        /// <summary>
        /// A null id, categoria or idCampo in the entity leaves the matching property at 0, while
        /// strings and Data are copied as they are.
        /// </summary>
        private static ClsGDPR_Log ValorizzaClasseByDB(GDPR_Log objDb)
        {
            var rec = new ClsGDPR_Log();
            if (objDb.id.HasValue)
                rec.id = objDb.id.Value;
            rec.Login = objDb.Login;
            rec.Login = objDb.Login;
            rec.Evento = objDb.Evento;
            rec.Note = objDb.Note;
            rec.CodiceDitta = objDb.CodiceDitta;
            if (objDb.categoria.HasValue)
                rec.categoria = objDb.categoria.Value;
            if (objDb.idCampo.HasValue)
                rec.idCampo = objDb.idCampo.Value;
            rec.NomeFileCancellato = objDb.NomeFileCancellato;
            rec.Origine = objDb.Origine;
            rec.NomePC = objDb.NomePC;
            rec.NomeProgramma = objDb.NomeProgramma;
            rec.IdMacchina = objDb.IdMacchina;
            rec.DescrizioneCategoria = objDb.DescrizioneCategoria;
            rec.Data = objDb.Data;
            return rec;
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// ProtocoloID is never assigned, so the caller's value comes back unchanged. The id set
        /// here is only provisional: the insert takes the current maximum plus 1 (maximum 99 gives
        /// 100) within the same statement under an exclusive table lock, so concurrent writers get
        /// distinct ids.
        /// </summary>
        public bool Insert(ref string erroreRet, ref int ProtocoloID)
        {
            try
            {

                // The id is assigned on the instance before the record is built, so it stays
                // changed even if the insert then throws.
                id = GDPR_Log.GetMax() + 1;

                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                // Failure returns false with the prefixed exception text in erroreRet; Update
                // below returns the bare text instead.
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Update(ref string erroreRet)
        {
            try
            {              
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        public bool Delete(ref string erroreRet)
        {
            try
            {
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Passes every filter straight to GDPR_Log.GetAllFiltro, with categoria given as a string
        /// and the two dates paired with par_OperatoreData. The result is mapped the same way as in
        /// GetAllCollection: empty when nothing matches, and null after a logged exception.
        /// </summary>
        public static ClsGDPR_Log_Collection GetAllByfiltri(string par_Login, string par_Evento, string par_Note, string par_CodiceDitta, string par_categoria, string par_NomePC, string par_NomeProgramma, string par_IdMacchina, DateTime par_DataDa, Utility.TipoFiltro par_OperatoreData, DateTime par_DataA)
        {
            try
            {
                var rec = GDPR_Log.GetAllFiltro(par_Login, par_Evento, par_Note, par_CodiceDitta, par_categoria, par_NomePC, par_NomeProgramma, par_IdMacchina, par_DataDa, par_OperatoreData, par_DataA);
                var recC = new ClsGDPR_Log_Collection();

                if (rec != null)
                {
                    foreach (GDPR_Log  obj in rec)
                    {
                        recC.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllByfiltri");
                return null;
            }
        }

        public static ClsGDPR_Log_Collection GetAllCollection()
        {
            try
            {
                var rec = GDPR_Log.GetAllCollection();
                var recC = new ClsGDPR_Log_Collection();

                if (rec != null)
                {
                    foreach (GDPR_Log  obj in rec)
                    {
                        recC.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return recC;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Each of these four helpers names one GDPR_Log column by string and returns the data
        /// layer's list of its distinct values unchanged. None of them has a try/catch, so any
        /// exception reaches the caller, unlike in the collection methods above.
        /// </summary>
        public static List<string> GetdistinctEvento()
        {
            return GDPR_Log.GetDistinctCollection("Evento");
        }

        public static List<string> GetdistinctNomePc()
        {
            return GDPR_Log.GetDistinctCollection("NomePC");
        }

        public static List<string> GetdistinctNomeProgramma()
        {
            return GDPR_Log.GetDistinctCollection("NomeProgramma");
        }

        public static List<string> GetdistinctIdMacchina()
        {
            return GDPR_Log.GetDistinctCollection("IdMacchina");
        }



        /// <summary>
        /// Decides whether to log the exit from the program. The level starts at SoloDisabilitati
        /// and is raised only when the GDPR module is licensed and enabled. A TipologiaLogAccessi
        /// of 1 gives SoloAmministratori, 2 gives TutteleAttivita, and null or any other value
        /// keeps SoloDisabilitati.
        /// </summary>
        public static int InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog _Origine)
        {
            Utility.ClsStrutture.TipoLog _TipologiLogInUso = Utility.ClsStrutture.TipoLog.SoloDisabilitati;
            var cSicurezza = new ClsSecurity(null);

            if (cSicurezza.IsModuloPresenteSuLic(Utility.ClsStrutture.enumModuli.GDPR))
            {
                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                {
                    var _row = GDPR_Parametri.GetFirst();
                    if (_row.TipologiaLogAccessi.HasValue)
                    {
                        if (_row.TipologiaLogAccessi.Value == 1)
                            _TipologiLogInUso = Utility.ClsStrutture.TipoLog.SoloAmministratori;

                        if (_row.TipologiaLogAccessi.Value == 2)
                            _TipologiLogInUso = Utility.ClsStrutture.TipoLog.TutteleAttivita;
                    }
                }
            }
            // The security object is disposed before the decision, whichever way the checks above
            // went.
            cSicurezza.Dispose(true);

            // Writes the exit event when all activity is logged, or when only administrators are
            // logged and the session user is one. For example, level 1 with a non-administrator
            // user returns 0 and writes nothing. Otherwise the result is whatever
            // GDPR_Log.InsertLog returns.
            if (_TipologiLogInUso ==  Utility.ClsStrutture.TipoLog.TutteleAttivita || (_TipologiLogInUso == Utility.ClsStrutture.TipoLog.SoloAmministratori && ClsFramework.IsAmministratore))
                    return GDPR_Log.InsertLog(_Origine, ClsFramework.Login, ClsFramework.CodiceDitta, Utility.ClsStrutture.enumEventoLog.Uscita_dal_programma, "");
            return 0;
        }
        /// <summary>
        /// Shorthand that logs the event with the Nessuna note.
        /// </summary>
        public static int InsertLogEvento(Utility.ClsStrutture.enumEventoLog _evento, int codCategoria, int idCampo)
        {
            return InsertLogEvento(_evento, codCategoria, idCampo, Utility.ClsStrutture.enumEventoLogNote.Nessuna);
        }

        /// <summary>
        /// Unlike InsertLogChiudi, this checks only that the GDPR module is licensed and enabled,
        /// not the TipologiaLogAccessi level, so an event is written whenever the module is on.
        /// </summary>
        public static int InsertLogEvento(Utility.ClsStrutture.enumEventoLog _evento, int codCategoria, int idCampo, Utility.ClsStrutture.enumEventoLogNote _Note)
        {

            var cSicurezza = new ClsSecurity(null);

            // Returns 0 without writing when the module is absent or switched off; the security
            // object is disposed on this path as well as on the one below.
            if (!cSicurezza.IsModuloPresenteSuLic(Utility.ClsStrutture.enumModuli.GDPR) || !ClsEncryptionSecurity.GDPR_Modulo.Value)
            {
                cSicurezza.Dispose(true);
                cSicurezza = null;
                return 0;
            }
            cSicurezza.Dispose(true);
            cSicurezza = null;

            // The note is stored as the description text of its enum value, not as its number.
            var NoteDescrizione = Utility.ClsStrutture.GetDescriptionFromEnumValue(_Note);
            // Login and company code come from the session, so the entry is always attributed to
            // the current user.
            return GDPR_Log.InsertLogEvento(ClsFramework.Login, _evento, NoteDescrizione, ClsFramework.CodiceDitta, codCategoria, idCampo, "");
        }

        #endregion

    }

    #region Collection Class

    [Serializable()]
    public class ClsGDPR_Log_Collection : List<ClsGDPR_Log>
    {
        /// <summary>
        /// Holds a paging total kept apart from Count; the retrieval methods here leave it at 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsGDPR_Log_Collection() : base()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion

}

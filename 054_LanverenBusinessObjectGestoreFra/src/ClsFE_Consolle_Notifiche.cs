/*
 * Moves one notification record between the business layer and Model.DB.FE_Consolle_Notifiche.
 * ValorizzaRecord copies the instance into a new db object before every write, and
 * ValorizzaClasseByDB builds a new instance from each db object read back. Insert, Update and
 * Delete return a bool and add text to an error string the caller passes by ref. Most static reads
 * report exceptions through ClsException.GestException and return null. The flags Obsoleta and
 * SyncroPec are stored as "S"/"N" strings, and Delete may first remove the linked document through
 * ClsDocumento before removing the notification row.
 */
using System;

using System.Xml.Serialization;
using System.Data;

using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Questa classe rappresenta i singoli record contenuti nella tabella FE_documenti_notifiche
    /// </summary>
    public class ClsFE_Consolle_Notifiche : Cls_Base
    {
        #region "Variabili locali"

        /// <summary>
        /// Primary key. Insert sets it to the current maximum code plus one and copies it back to
        /// the instance only after the db insert succeeds.
        /// </summary>
        private int? _Id_Notifica;
        /// <summary>
        /// Record the notification belongs to; GetByIdRecord, SetNotificheObsolete and the SDI and
        /// PEC lookups take this id as their filter.
        /// </summary>
        private int? _ID_Record;
        /// <summary>
        /// Together with ChiaveRecordCategoria this names the linked document; Delete returns false
        /// without touching the db unless both are set.
        /// </summary>
        private int? _CodiceCategoria;
        private int? _ChiaveRecordCategoria;
        private string _Tipo;
        private System.Nullable<DateTime> _DataArrivoMail;
        private string _FileXml;
        private System.Nullable<short> _TipoPec;
        private string _Oggetto;
        private System.Nullable<short> _TipoSDI;
        private string _Errori;
        private string _Descrizione;
        private string _U_IdNotifica;
        /// <summary>
        /// Neither ValorizzaRecord nor ValorizzaClasseByDB copies this flag, so it exists only in
        /// memory and is false on every loaded instance.
        /// </summary>
        private bool _Selezionata;
        /// <summary>
        /// Stored as "S" when true and "N" otherwise; on load, any value other than "S", null
        /// included, becomes false.
        /// </summary>
        private bool _Obsoleta;
        /// <summary>
        /// Same "S"/"N" mapping as Obsoleta in both copy methods.
        /// </summary>
        private bool _SyncroPec;
        private string _NomeFileOriginale;
        /// <summary>
        /// Mapped to the db member FileXML64, which is spelled with a different case, in both copy
        /// methods.
        /// </summary>
        private string _FileXml64;

        private const string NomeClasse = "ClsFE_Consolle_Notifiche";
        #endregion

        #region "Proprieta"

        public int? Id_Notifica
        {
            get { return _Id_Notifica; }
            set { _Id_Notifica = value; }
        }
        public int? ID_Record
        {
            get { return _ID_Record; }
            set { _ID_Record = value; }
        }
        public int? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        public int? ChiaveRecordCategoria
        {
            get { return _ChiaveRecordCategoria; }
            set { _ChiaveRecordCategoria = value; }
        }
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
        public System.Nullable<DateTime> DataArrivoMail
        {
            get { return _DataArrivoMail; }
            set { _DataArrivoMail = value; }
        }
        public string FileXml
        {
            get { return _FileXml; }
            set { _FileXml = value; }
        }
        public System.Nullable<short> TipoPec
        {
            get { return _TipoPec; }
            set { _TipoPec = value; }
        }
        public string Oggetto
        {
            get { return _Oggetto; }
            set { _Oggetto = value; }
        }
        public System.Nullable<short> TipoSDI
        {
            get { return _TipoSDI; }
            set { _TipoSDI = value; }
        }
        public string Errori
        {
            get { return _Errori; }
            set { _Errori = value; }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        public string U_IdNotifica
        {
            get { return _U_IdNotifica; }
            set { _U_IdNotifica = value; }
        }
        public bool Selezionata
        {
            get { return _Selezionata; }
            set { _Selezionata = value; }
        }
        public bool Obsoleta
        {
            get { return _Obsoleta; }
            set { _Obsoleta = value; }
        }
        public bool SyncroPec
        {
            get { return _SyncroPec; }
            set { _SyncroPec = value; }
        }
        public string NomeFileOriginale
        {
            get { return _NomeFileOriginale; }
            set { _NomeFileOriginale = value; }
        }
        public string FileXml64
        {
            get { return _FileXml64; }
            set { _FileXml64 = value; }
        }
        #endregion "Proprieta"
        #region "Costruttori"

        /// <summary>
        /// The copy methods and GetByPk create their instances with this constructor.
        /// </summary>
        public ClsFE_Consolle_Notifiche() { }

        /// <summary>
        /// Passes the sender to Cls_Base. Instances built inside this class never go through this
        /// constructor.
        /// </summary>
        public ClsFE_Consolle_Notifiche(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region privati

        /// <summary>
        /// Every write goes through this copy, so a property added here but not in
        /// ValorizzaClasseByDB, or the other way round, is lost on a round trip. Example: Obsoleta
        /// = true and SyncroPec = false become "S" and "N".
        /// </summary>
        private Model.DB.FE_Consolle_Notifiche ValorizzaRecord()
        {
            ///Creo  l'oggetto db
            Model.DB.FE_Consolle_Notifiche objRec = new Model.DB.FE_Consolle_Notifiche()
            {
                Id_Notifica = this.Id_Notifica,
                ID_Record = this.ID_Record,
                CodiceCategoria = this.CodiceCategoria,
                ChiaveRecordCategoria = this.ChiaveRecordCategoria,
                Tipo = this.Tipo,
                DataArrivoMail = this.DataArrivoMail,
                FileXml = this.FileXml,
                TipoPec = this.TipoPec,
                Oggetto = this.Oggetto,
                TipoSDI = this.TipoSDI,
                Errori = this.Errori,
                Descrizione = this.Descrizione,
                U_IdNotifica = this.U_IdNotifica,
                Obsoleta = this.Obsoleta == true ? "S" : "N",
                SyncroPec = this.SyncroPec == true ? "S" : "N",
                NomeFileOriginale = this.NomeFileOriginale,
                FileXML64 = this.FileXml64,

            };

            return objRec;
        }

        /// <summary>
        /// Static counterpart of ValorizzaRecord. It always returns a new instance and reads objDb
        /// without a null check, so every caller tests for null first.
        /// </summary>
        private static ClsFE_Consolle_Notifiche ValorizzaClasseByDB(Model.DB.FE_Consolle_Notifiche objDb)
        {
            return new ClsFE_Consolle_Notifiche()
            {
                Id_Notifica = objDb.Id_Notifica,
                ID_Record = objDb.ID_Record,
                CodiceCategoria = objDb.CodiceCategoria,
                ChiaveRecordCategoria = objDb.ChiaveRecordCategoria,
                Tipo = objDb.Tipo,
                DataArrivoMail = objDb.DataArrivoMail,
                FileXml = objDb.FileXml,
                TipoPec = objDb.TipoPec,
                Oggetto = objDb.Oggetto,
                TipoSDI = objDb.TipoSDI,
                Errori = objDb.Errori,
                Descrizione = objDb.Descrizione,
                U_IdNotifica = objDb.U_IdNotifica,
                Obsoleta = objDb.Obsoleta == "S" ? true : false,
                SyncroPec = objDb.SyncroPec == "S" ? true : false,
                NomeFileOriginale = objDb.NomeFileOriginale,
                FileXml64 = objDb.FileXML64
            };
        }

        #endregion

        /// <summary>
        /// Inserisce una nuova notifica
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                // The current values are copied first and the key is then overwritten, so any
                // Id_Notifica already set on the instance is ignored.
                Model.DB.FE_Consolle_Notifiche objDb = ValorizzaRecord();

                // The new key is the highest existing code plus one; a maximum of 41 gives 42.
                objDb.Id_Notifica = (Model.DB.FE_Consolle_Notifiche.GetMaxCodice() + 1); ;

                // The model's Insert reports failure with -1; any other return value counts as
                // success.
                if (objDb.Insert() != -1)
                {
                    // The key is copied back only here, so a failed insert leaves the instance's
                    // Id_Notifica unchanged.
                    Id_Notifica = objDb.Id_Notifica;
                    return true;
                }
                else
                {
                    // Appends rather than replaces, so messages from earlier calls that share the
                    // same string build up.
                    strError = strError + "Errore nel salvataggio dei dati della consolle. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Inserisce una nuova notifica
        /// </summary>
        public bool Insert(ClsFE_Consolle objConsolle,bool bAggConsolle, ref string strError)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche objDb = ValorizzaRecord();

                objDb.Id_Notifica = (Model.DB.FE_Consolle_Notifiche.GetMaxCodice() + 1); ;

                string strErrorIn = "";
                // This overload calls the model's bool Insert with null, false and a local error
                // string. Messages in strErrorIn stay local, and the caller's strError gets only
                // the generic text below.
                if (objDb.Insert(null,false,ref strErrorIn))
                {
                    Id_Notifica = objDb.Id_Notifica;

                    // With bAggConsolle true, the result is that of objConsolle.Update, so the
                    // notification row can already be stored even when this returns false.
                    // Otherwise objConsolle is never read.
                    if (bAggConsolle)
                    {
                        return objConsolle.Update(ref strError);
                    }
                    else
                    {
                        return true;
                    }
                    
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati della consolle. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Permette di fare l'update di un record
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                // Writes every copied property, key included, through a new db object. Only an
                // exception makes this method return false, because the result of objDb.Update()
                // is not looked at.
                Model.DB.FE_Consolle_Notifiche objDb = ValorizzaRecord();

                objDb.Update();

                return true;
            }
            catch (Exception ex)
            {
                // Appends the full exception text, stack trace included.
                strError += ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Cancella la notifica dal database
        /// </summary>
        public static bool Delete(int idNotifica, ref string strError)
        {
            // Goes through the instance Delete, so the permission check and document cascade
            // apply. When no row matches, GetByPk returns an empty instance whose null category
            // makes the delete return false.
            ClsFE_Consolle_Notifiche objNotifica = ClsFE_Consolle_Notifiche.GetByPk(idNotifica);
            return objNotifica.Delete(ref strError);
        }

        /// <summary>
        /// Cancella la notifica e il documento collegato dal database
        /// </summary>
        public bool Delete(ref string strError)
        {
            try
            {
                // Decides whether CancellaDocumento also removes notifications. The flag stays
                // true unless the parameters ask for physical deletion of revisions, or ask for
                // Agli_stati_definitivi on revisions together with physical deletion for batch.
                bool bCancellaNotifica = true;

                //Lo setto true e false in base alla seguente logica
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Fisica)
                    bCancellaNotifica = false;
                //Se sto elaborando un acquisizione batch
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Agli_stati_definitivi 
                    && ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.Fisica)
                    bCancellaNotifica = false;

                //Cancellano le notifiche
                if (this.CodiceCategoria != null && this.ChiaveRecordCategoria != null)
                {
                    // Only the owner (Proprietario) can delete; any other permission falls through
                    // to return false with no db change.
                    if (ClsDocumento.GetPermessoDocumento((int)this.CodiceCategoria, (int)this.ChiaveRecordCategoria) == ClsStrutture.enumPermessi.Proprietario)
                    {
                        // Saves the current message type so it can be put back after the lookup
                        // below, which runs with type Nessuno.
                        ClsStrutture.enumMessaggeType msgEnumType = ClsException.TipoMessaggio;

                        // Clears pending error messages before the lookup.
                        ClsException.AzzeraListaMessaggiErrore();

                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Nessuno;

                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById((int)this.CodiceCategoria, (int)this.ChiaveRecordCategoria, ClsFramework.CodiceDitta, false, false);
                        ClsException.TipoMessaggio = msgEnumType;

                        // If the document is not found, only the notification row is deleted.
                        if (objDoc != null)
                        {
                            string strErroreAll = "";
                            /// In questo caso devo fare la cancellazione
                            /// DELETE documento:
                            /// - Cancellare le revisioni --> Cancellare le notifiche
                            bool bCancella = objDoc.CancellaDocumento(bCancellaNotifica, true, true, true, out strErroreAll);

                            // A failed document deletion returns before the notification row is
                            // removed, and the document's error text is added to strError.
                            if (!bCancella)
                            {
                                strError = strError + strErroreAll;
                                return false;
                            }
                        }

                        // Deletes through a db object built from the current values; the result of
                        // Delete() is not looked at.
                        ValorizzaRecord().Delete();
                        return true;
                    }
                }

                // Reached when either category key is null or the caller is not the owner.
                return false;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        #region "Funzioni statiche"

        /// <summary>
        /// Permette di istanziare un oggetto per le lettura di un record
        /// </summary>
        public static ClsFE_Consolle_Notifiche GetByPk(int id)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche objDB = Model.DB.FE_Consolle_Notifiche.GetByPk(id);

                // When no row has this key, the result is an empty instance (null fields, false
                // flags), not null. Null means an exception was reported through GestException.
                ClsFE_Consolle_Notifiche retObj = new ClsFE_Consolle_Notifiche();
                if (objDB != null)
                {
                    retObj = ValorizzaClasseByDB(objDB);
                }
                return retObj;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
         

        public static ClsFE_Consolle_Notifiche_Collection GetByIdRecord(int idRecord, bool bVieObsolete)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Collection objDB = Model.DB.FE_Consolle_Notifiche.GetByIdRecord(idRecord, bVieObsolete);

                // bVieObsolete goes straight to the model query. When nothing matches, the result
                // is an empty list, not null.
                ClsFE_Consolle_Notifiche_Collection lst = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche objIn in objDB)
                    {
                        ClsFE_Consolle_Notifiche objOut = ValorizzaClasseByDB(objIn);
                        lst.Add(objOut);
                    }
                }

                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByIdRecord");
                return null;
            }
        }

        /// <summary>
        /// Convenience overload that passes false for bIncludiObsolete.
        /// </summary>
        public static ClsFE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(object CodiceCategoria, object ChiaveRecordCategoria)
        {
            return GetByodiceCategoriaChiaveRecordCategoria(CodiceCategoria, ChiaveRecordCategoria, false);
        }
        
        public static ClsFE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(object CodiceCategoria, object ChiaveRecordCategoria, bool bIncludiObsolete)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche objDB = Model.DB.FE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(CodiceCategoria, ChiaveRecordCategoria, bIncludiObsolete);

                // Null both when no row matches and after a reported exception, so null alone does
                // not tell the two cases apart.
                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByodiceCategoriaChiaveRecordCategoria");
                return null;
            }
        }

       
        /// <summary>
        /// Permette di verificare se sono state ricevute pec di accettazione,consegna o mancata consegna
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Collection GetnotifichePAByIdRecordTipoU_IdNotifica(int idRecord, int tipo, string U_IdNotifica)
        {
            try
            {
                // Passes the fixed type "P" to PEC_GetByTipoU_IdNotifica along with idRecord,
                // U_IdNotifica and the int argument tipo, which is not the Tipo property.
                Model.DB.FE_Consolle_Notifiche_Collection objDB = Model.DB.FE_Consolle_Notifiche.PEC_GetByTipoU_IdNotifica(idRecord, "P", U_IdNotifica, tipo);

                ClsFE_Consolle_Notifiche_Collection lst = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche objIn in objDB)
                    {
                        ClsFE_Consolle_Notifiche objOut = ValorizzaClasseByDB(objIn);
                        lst.Add(objOut);
                    }
                }

                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetnotifichePAByIdRecordTipoU_IdNotifica");
                return null;
            }
        }

        /// <summary>
        /// Restituisce le notifiche SDI per categoria, ditta e lotto
        /// </summary>
        public static DataTable GetNotificheByTipoSdi(int codiceCategoria, string codiceDitta, int idLotto)
        {
            try
            {
                // Returns the model's DataTable as it is; null means an exception was reported.
                return Model.DB.FE_Consolle_Notifiche.GetNotificheByTipoSdi(codiceCategoria, codiceDitta, idLotto);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNotificheByTipoSdi");
                return null;
            }
        }

        /// <summary>
        /// Restituisce le notifiche SDI per idRecord, tipo e identificativo notifica
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Collection GetNotificheSDI_ByIdRecordTipoU_IdNotifica(int idRecord, int tipo, string U_IdNotifica)
        {
            try
            {
                // Same shape as the PEC lookup, but with the fixed type "S" and
                // SDI_GetByTipoU_IdNotifica.
                Model.DB.FE_Consolle_Notifiche_Collection objDB = Model.DB.FE_Consolle_Notifiche.SDI_GetByTipoU_IdNotifica(idRecord, "S", U_IdNotifica, tipo);

                ClsFE_Consolle_Notifiche_Collection lst = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche objIn in objDB)
                    {
                        ClsFE_Consolle_Notifiche objOut = ValorizzaClasseByDB(objIn);
                        lst.Add(objOut);
                    }
                }

                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNotificheSDI_ByIdRecordTipoU_IdNotifica");
                return null;
            }
        }

        /// <summary>
        /// Restituisce la notifica associata al documento
        /// </summary>
        public ClsFE_Consolle_Notifiche GetByPkDocumento(object CodiceCategoria, object ChiaveRecordCategoria)
        {
            ClsFE_Consolle_Notifiche objDoc = null;

            try
            {
                // Reads no instance state, and also filters by ClsFramework.CodiceDitta.
                Model.DB.FE_Consolle_Notifiche objDB = Model.DB.FE_Consolle_Notifiche.GetByCodDoc(CodiceCategoria, ChiaveRecordCategoria, ClsFramework.CodiceDitta);

                if (objDB != null)
                {
                    objDoc = ValorizzaClasseByDB(objDB);
                }

            }
            catch (Exception)
            {
            }

            // Null both when no row matches and when the lookup throws, because the exception is
            // dropped without being reported.
            return objDoc;

        }
        
        public static ClsFE_Consolle_Notifiche_Collection GetNotificheSdiByIdRecord(int idRecord)
        {
            try
            {
                // When nothing matches, the result is an empty list; null comes only after a
                // reported exception.
                Model.DB.FE_Consolle_Notifiche_Collection objDB = Model.DB.FE_Consolle_Notifiche.GetNotificheSdiByIdRecord(idRecord);

                ClsFE_Consolle_Notifiche_Collection lst = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche objIn in objDB)
                    {
                        ClsFE_Consolle_Notifiche objOut = ValorizzaClasseByDB(objIn);
                        lst.Add(objOut);
                    }
                }

                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNotificheSdiByIdRecord");
                return null;
            }
        }
        
        /// <summary>
        /// Setta le notifiche per un determinato idRecord come obsolete, ad esempio se sono state aggiunte nuove notifiche
        /// </summary>
        public static bool SetNotificheObsolete(int ID_Record, ref string strErrore)
        {
            try
            {
                // One model call for all notifications of ID_Record. On failure, strErrore is
                // overwritten, not appended to.
                Model.DB.FE_Consolle_Notifiche.SetNotificheObsolete(ID_Record);

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Metodo statico che permette di settare le notifiche di un idRecord come obsolete
        /// e di associarle al nuovo idRecord che ha preso il suo posto
        /// </summary>
        public static bool SetNotificheObsoleteToNewIdRecord(int idRecordOld, int idRecordNew, ref string strErrore)
        {
            try
            {
                // Passes both ids to a single model call. On failure, strErrore is overwritten
                // with the exception text.
                Model.DB.FE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idRecordOld, idRecordNew);

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        #endregion

        public static bool GetNotificheByIdRecord(int idRecord, bool bViewObsolete, ref DataTable dtNotifiche, ref string strErrore)
        {
            try
            {
                // The caller's DataTable is assigned only on success. After an exception,
                // dtNotifiche keeps its previous value and strErrore is overwritten.
                dtNotifiche = Model.DB.FE_Consolle_Notifiche.GetNotificheByIdRecord(idRecord, bViewObsolete);

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

    }
}

/*
 * Maps rows of the Model.DB.AS_IndiciPacchetti table to and from an editable object, and stores
 * the index files of lot packages (IPdV, IPdD and the check report) as documents in a category.
 * ValorizzaRecord and ValorizzaClasseByDB copy all thirteen fields in each direction, and every
 * insert, update, delete and read goes through one of them. InsertIndice is the main entry point:
 * it picks a category and a working path from the index type, saves the file through
 * InsertFileIndici to get a document id, then writes an index row pointing at that category and
 * document. The two dictionary helpers group stored rows by category, listing the document ids
 * under each.
 */
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    using Utility = Lanveren.BusinessObject.Utilities.Utility;

    public class ClsAS_IndiciPacchetti : Cls_Base
    {
        /// <summary>
        /// The IPdV copy is always given this fixed name in the working folder, whatever the name
        /// of the source file.
        /// </summary>
        private const string NOME_FILE_INDICE_PDV = "IPdV.xml.p7m";
        private const string NOME_FILE_INDICE_PDD_FIRMATO = "IPdD.xml.p7m";

        /// <summary>
        /// Public, unlike the neighbouring names, so code outside the class can refer to these file
        /// names.
        /// </summary>
        public const string NOME_FILE_INDICE_PDD = "IPdD.xml";
        public const string NOME_FILE_RAPPORTO_INTEGRITA = "RapportoDiIntegrita.xml";

        private const string NOME_FILE_INDICE_CHECK = "IndiceCheck.xml.p7m";

        private const string NomeClasse = "ClsAS_IndiciPacchetti";

        #region Variabili

        /// <summary>
        /// Primary key of the row; Insert assigns it, so it does not need to be set before
        /// inserting.
        /// </summary>
        private int? _Id_Indice;
        private string _Tipo;
        private int? _Codicelotto;
        private string _CodiceDitta;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento;
        private string _Esito;
        private DateTime? _DataCreazione;
        private string _CodiceAnagraficaDittaZalveNix;
        private int? _CodiceCategoria;
        private string _FileXml;
        private int? _IdCampo;
        private string _Motivazione;

        #endregion Variabili

        #region Properties

        public int? Id_Indice
        { get { return _Id_Indice; } set { _Id_Indice = value; } }

        public string Tipo
        { get { return _Tipo; } set { _Tipo = value; } }

        public int? Codicelotto
        { get { return _Codicelotto; } set { _Codicelotto = value; } }

        public string CodiceDitta
        { get { return _CodiceDitta; } set { _CodiceDitta = value; } }

        public int? TipoDocumento
        { get { return _TipoDocumento; } set { _TipoDocumento = value; } }

        public string ClasseRaggruppamento
        { get { return _ClasseRaggruppamento; } set { _ClasseRaggruppamento = value; } }

        public string Esito
        { get { return _Esito; } set { _Esito = value; } }

        public DateTime? DataCreazione
        { get { return _DataCreazione; } set { _DataCreazione = value; } }

        public string CodiceAnagraficaDittaZalveNix
        { get { return _CodiceAnagraficaDittaZalveNix; } set { _CodiceAnagraficaDittaZalveNix = value; } }

        public int? CodiceCategoria
        { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }

        public string FileXml
        { get { return _FileXml; } set { _FileXml = value; } }

        public int? IdCampo
        { get { return _IdCampo; } set { _IdCampo = value; } }

        public string Motivazione
        { get { return _Motivazione; } set { _Motivazione = value; } }

        #endregion Properties

        #region Metodi

        public ClsAS_IndiciPacchetti()
            : base()
        {
        }

        public ClsAS_IndiciPacchetti(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        /// <summary>
        /// Builds a fresh database model from the current property values, so whatever state the
        /// object holds at that moment is what gets written.
        /// </summary>
        private Model.DB.AS_IndiciPacchetti ValorizzaRecord()
        {
            return new Model.DB.AS_IndiciPacchetti()
            {
                Id_Indice = this.Id_Indice,
                Tipo = this.Tipo,
                Codicelotto = this.Codicelotto,
                CodiceDitta = this.CodiceDitta,
                TipoDocumento = this.TipoDocumento,
                ClasseRaggruppamento = this.ClasseRaggruppamento,
                Esito = this.Esito,
                DataCreazione = this.DataCreazione,
                CodiceAnagraficaDittaZalveNix = this.CodiceAnagraficaDittaZalveNix,
                CodiceCategoria = this.CodiceCategoria,
                FileXml = this.FileXml,
                IdCampo = this.IdCampo,
                Motivazione = this.Motivazione,
            };
        }

        /// <summary>
        /// Inverse of ValorizzaRecord: creates a new object from a database row using the
        /// parameterless constructor, so the sender given to the other constructor is not carried
        /// over.
        /// </summary>
        private static ClsAS_IndiciPacchetti ValorizzaClasseByDB(Model.DB.AS_IndiciPacchetti objDb)
        {
            return new ClsAS_IndiciPacchetti()
            {
                Id_Indice = objDb.Id_Indice,
                Tipo = objDb.Tipo,
                Codicelotto = objDb.Codicelotto,
                CodiceDitta = objDb.CodiceDitta,
                TipoDocumento = objDb.TipoDocumento,
                ClasseRaggruppamento = objDb.ClasseRaggruppamento,
                Esito = objDb.Esito,
                DataCreazione = objDb.DataCreazione,
                CodiceAnagraficaDittaZalveNix = objDb.CodiceAnagraficaDittaZalveNix,
                CodiceCategoria = objDb.CodiceCategoria,
                FileXml = objDb.FileXml,
                IdCampo = objDb.IdCampo,
                Motivazione = objDb.Motivazione,
            };
        }

        /// <summary>
        /// Returns true only when the row was written; on failure a message is appended to
        /// strError, never replacing what the caller already had there.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                Model.DB.AS_IndiciPacchetti dbModel = this.ValorizzaRecord();
                // The key is the current maximum plus one, so with a highest stored Id_Indice of
                // 41 the new row gets 42; any value already in Id_Indice is ignored.
                dbModel.Id_Indice = Model.DB.AS_IndiciPacchetti.GetMaxCodice() + 1;

                // A return value of -1 from the model's Insert is treated as failure; any other
                // value counts as success.
                if (dbModel.Insert() != -1)
                {
                    // The generated key is copied back so the caller can use Id_Indice straight
                    // after a successful insert.
                    this.Id_Indice = dbModel.Id_Indice;
                    return true;
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Writes the whole current state over the stored row. The result is true whenever no
        /// exception is thrown, and an error message is appended to strError otherwise.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Model.DB.AS_IndiciPacchetti dbModel = this.ValorizzaRecord();
                dbModel.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The database row is deleted first and the stored document second. When bDeleteFile is
        /// true, CodiceCategoria and IdCampo must both be set, because .Value throws on a null; any
        /// exception gives false, with the full exception text in err.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            try
            {
                // Cleared at the start so the caller sees an empty string unless document deletion
                // or an exception sets it.
                err = string.Empty;
                Model.DB.AS_IndiciPacchetti dbModel = this.ValorizzaRecord();

                dbModel.Delete();

                if (bDeleteFile == true)
                {
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(dbModel.CodiceCategoria.Value,
                                                                        dbModel.IdCampo.Value,
                                                                        false);
                    doc.CancellaDocumento(true, false, true, out err);
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no row has this key and when the lookup throws, so callers cannot
        /// tell the two apart from the result alone; errors go only to the exception handler.
        /// </summary>
        public static ClsAS_IndiciPacchetti GetByPk(int codice)
        {
            try
            {
                Model.DB.AS_IndiciPacchetti dbModel = Model.DB.AS_IndiciPacchetti.GetByPk(codice);
                if (dbModel != null)
                    return ValorizzaClasseByDB(dbModel);
                else
                    return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the model gives back null, and null only when an
        /// exception occurs.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllCollection()
        {
            try
            {
                Model.DB.AS_IndiciPacchetti_Collection dbColl = Model.DB.AS_IndiciPacchetti.GetAllCollection();
                ClsAS_IndiciPacchetti_Collection objCollection = new ClsAS_IndiciPacchetti_Collection();
                if (dbColl != null)
                {
                    foreach (Model.DB.AS_IndiciPacchetti dbModel in dbColl)
                    {
                        objCollection.Add(ValorizzaClasseByDB(dbModel));
                    }
                }

                return objCollection;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Filters by both lot and Tipo. As with GetAllCollection, the result is empty when nothing
        /// matches and null on an exception.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllByCodicelotto(int idLotto, string Tipo)
        {
            try
            {
                Model.DB.AS_IndiciPacchetti_Collection dbColl = Model.DB.AS_IndiciPacchetti.GetByCodicelottoTipo(idLotto, Tipo);
                ClsAS_IndiciPacchetti_Collection objCollection = new ClsAS_IndiciPacchetti_Collection();
                if (dbColl != null)
                {
                    foreach (Model.DB.AS_IndiciPacchetti dbmodel in dbColl)
                    {
                        objCollection.Add(ValorizzaClasseByDB(dbmodel));
                    }
                }

                return objCollection;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllByCodicelotto");
                return null;
            }
        }

        /// <summary>
        /// Same pattern as GetAllByCodicelotto, filtering on Tipo alone.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllDocByTipoDB(string Tipo)
        {
            try
            {
                Model.DB.AS_IndiciPacchetti_Collection dbColl = Model.DB.AS_IndiciPacchetti.GetByTipo(Tipo);
                ClsAS_IndiciPacchetti_Collection objCollection = new ClsAS_IndiciPacchetti_Collection();
                if (dbColl != null)
                {
                    foreach (Model.DB.AS_IndiciPacchetti dbmodel in dbColl)
                    {
                        objCollection.Add(ValorizzaClasseByDB(dbmodel));
                    }
                }

                return objCollection;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllDocByTipoDB");
                return null;
            }
        }

        /// <summary>
        /// Groups the rows of one lot and type by CodiceCategoria. For rows (cat 5, id 10), (cat 5,
        /// id 11), (cat 7, id 3) the result is {5: [10, 11], 7: [3]}, with ids kept in row order.
        /// Every row must have CodiceCategoria and IdCampo set, since .Value throws on a null.
        /// </summary>
        public static Dictionary<int, List<int>> GetAllDocByCodicelottoTipo(int idLotto, string Tipo)
        {
            Dictionary<int, List<int>> dicCatId_IdCampo = new Dictionary<int, List<int>>();
            ClsAS_IndiciPacchetti_Collection objColl = GetAllByCodicelotto(idLotto, Tipo);
            foreach (ClsAS_IndiciPacchetti item in objColl)
            {
                if (!dicCatId_IdCampo.Keys.Contains(item.CodiceCategoria.Value))
                {
                    //va messo nel dizionario con la chiave
                    List<int> lsIdCampi = new List<int>();
                    lsIdCampi.Add(item.IdCampo.Value);
                    dicCatId_IdCampo.Add(item.CodiceCategoria.Value, lsIdCampi);
                }
                else
                {
                    //va messo nel dizionario altro campo documento
                    KeyValuePair<int, List<int>> kp_AggDoc = dicCatId_IdCampo.First(x => x.Key == item.CodiceCategoria.Value);
                    // The pair holds a reference to the list stored in the dictionary, so adding
                    // to kp_AggDoc.Value updates the dictionary's entry directly.
                    kp_AggDoc.Value.Add(item.IdCampo.Value);
                }
            }
            return dicCatId_IdCampo;
        }

        /// <summary>
        /// Same grouping as GetAllDocByCodicelottoTipo, applied to all rows of the given Tipo
        /// whatever their lot.
        /// </summary>
        public static Dictionary<int, List<int>> GetAllDocByTipo(string Tipo)
        {
            Dictionary<int, List<int>> dicCatId_IdCampo = new Dictionary<int, List<int>>();
            ClsAS_IndiciPacchetti_Collection objColl = GetAllDocByTipoDB(Tipo);
            foreach (ClsAS_IndiciPacchetti item in objColl)
            {
                if (!dicCatId_IdCampo.Keys.Contains(item.CodiceCategoria.Value))
                {
                    //va messo nel dizionario con la chiave
                    List<int> lsIdCampi = new List<int>();
                    lsIdCampi.Add(item.IdCampo.Value);
                    dicCatId_IdCampo.Add(item.CodiceCategoria.Value, lsIdCampi);
                }
                else
                {
                    //va messo nel dizionario altro campo documento
                    KeyValuePair<int, List<int>> kp_AggDoc = dicCatId_IdCampo.First(x => x.Key == item.CodiceCategoria.Value);
                    kp_AggDoc.Value.Add(item.IdCampo.Value);
                }
            }
            return dicCatId_IdCampo;
        }

        /// <summary>
        /// InsertIndice handles only the first three values; Memory matches no case there, so its
        /// category stays 0 and the insert is refused.
        /// </summary>
        public enum TipoDoc
        {
            IPdV,
            IPdD,
            IPdCHECK,
            Memory
        };

        /// <summary>
        /// funzione di inserimento ricevuta partendo da file.
        /// </summary>
        public static bool InsertIndice(string pathFile, ClsASLottiTestata _lotto, TipoDoc _Tipo, ref ClsAS_IndiciPacchetti _indice, ref string error)
        {
            try
            {
                //se il path di destinazione non esiste viene creato
                string pathExp = ClsFramework.PATH_APPLICAZIONE + @"\App";
                // The App folder under the application path is the working folder for the copies
                // made below, so it has to exist before CopiaFile runs.
                if (!ClsGestoreFiles.EsistenzaCartella(pathExp, false))
                {
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
                }

                string path = pathExp;
                int _idcategoria = 0;
                switch (_Tipo)
                {
                    case TipoDoc.IPdV:
                        path = System.IO.Path.Combine(path, NOME_FILE_INDICE_PDV);
                        _idcategoria = ClsASFDParametri.getidCatIndicePdV();
                        break;

                    case TipoDoc.IPdD:
                        // IPdD keeps the source file's own name, unlike IPdV, which is renamed.
                        path = System.IO.Path.Combine(path, System.IO.Path.GetFileName(pathFile));
                        _idcategoria = ClsASFDParametri.getidCatIndicePdD();
                        break;

                    case TipoDoc.IPdCHECK:
                        // An empty path marks that no working copy is made; the check report is
                        // stored straight from the caller's path.
                        path = "";
                        _idcategoria = ClsASFDParametri.getidCatRappContrInteg();
                        break;
                }

                // A zero category means either the parameter lookup returned 0 or the type was
                // Memory, for example; nothing has been copied yet at this point.
                if (_idcategoria == 0)
                {
                    error += "Categoria Ricevute non valorizzata.";
                    return false;
                }

                if (path != "")
                {
                    //copio il file nel path temporaneo
                    ClsGestoreFiles.CopiaFile(pathFile, path, TipoImpersonator.Nessuno);
                }
                else
                {
                    // From here on path names the file that gets stored, whether it is the working
                    // copy or the original.
                    path = pathFile;
                }

                int _IdDoc = 0;

                string nomeFile = "";
                if (_lotto != null)
                {
                    // The package id of the lot becomes a prefix of the stored file name; with no
                    // lot the prefix stays empty and the name is unchanged.
                    nomeFile = ClsPacchettoConservazione.GetIdPacchetto(_lotto.Codice.Value);
                }

                if (!InsertFileIndici(path, nomeFile, ref _idcategoria, ref _IdDoc, true, ref error))
                {
                    // Unlike the other messages in this method, this one replaces error, with the
                    // earlier text kept after the new prefix.
                    error = "Errore in salvataggio della ricevuta nella categoria apposito: " + error;
                    return false;
                }

                if (_Tipo != TipoDoc.IPdCHECK)
                {
                    // Only the working copy in the App folder is deleted; for the check report
                    // path is the caller's own file, so it is left in place.
                    ClsGestoreFiles.DeleteFile(path, false);
                }

                // A new object replaces whatever the caller passed in. Without a lot, the lot
                // fields below stay null.
                _indice = new ClsAS_IndiciPacchetti();
                if (_lotto != null)
                {
                    _indice.ClasseRaggruppamento = _lotto.ClasseRaggruppamento;
                    _indice.CodiceAnagraficaDittaZalveNix = _lotto.CodiceAnagraficaDittaZalveNix;
                    _indice.Codicelotto = _lotto.Codice;
                    _indice.TipoDocumento = _lotto.TipoDocumento;
                }
                // Links the index row to the document just saved: IdCampo is the document id and
                // CodiceCategoria its category, which are the values Delete uses later to find the
                // file.
                _indice.IdCampo = _IdDoc;
                _indice.CodiceCategoria = _idcategoria;

                _indice.CodiceDitta = ClsFramework.CodiceDitta;
                _indice.DataCreazione = DateTime.Now;
                if (_Tipo != TipoDoc.IPdCHECK)
                {
                    // Every index type except the check report is recorded as VERSATO; the check
                    // report gets CONTROLLO_SUPERATO.
                    _indice.Esito = "VERSATO";
                }
                else
                {
                    _indice.Esito = "CONTROLLO_SUPERATO";
                }

                // Stored as the enum name, e.g. "IPdV", which is the value GetAllDocByTipo and
                // GetAllByCodicelotto compare against.
                _indice.Tipo = _Tipo.ToString();

                // The outcome of Insert is returned: if the index record was not saved the method
                // returns false, and any message is appended to error.
                return _indice.Insert(ref error);
            }
            catch (Exception ex)
            {
                // On an exception the failure goes to the log and the exception handler, but error
                // is left unchanged, so the caller gets false with no new message.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "InsertRicevutaVersamento", "InsertRicevutaVersamento: Err " + ex.ToString(), "");
                Utility.ClsException.GestException("errore in fase di insert della ricevuta. Err: " + ex.ToString(), Utility.enumErrorType.ERRORE, "InsertIndice");
                return false;
            }
        }

        /// <summary>
        /// Funzione di inserimento file nella categoria, con il prefisso davanti al nome del file
        /// </summary>
        private static bool InsertFileIndici(string pathFile, string prefissoNome, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {
                // An id of 0 gets a document object for the category that is then filled with the
                // file and saved.
                ClsDocumento documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                documento.LoadStreamFromfile(pathFile, false);
                documento.PathCompletoFile = pathFile;
                string p_nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                documento.SetNomeFile(prefissoNome + p_nomeFile);

                documento.MantieniFileOriginale = bMantieniFile;
                // The message type and the shared error list are global to ClsException, so the
                // old type is saved, switched to UTENTE and the list is cleared. That way only
                // messages from this save are collected, and both the success and failure paths
                // restore the previous state.
                Utility.ClsStrutture.enumMessaggeType oldType = Utility.ClsException.TipoMessaggio;
                Utility.ClsException.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.UTENTE;
                Utility.ClsException.AzzeraListaMessaggiErrore();

                bool bok = documento.SalvaDocumento();
                if (!bok)
                {
                    List<Utility.ClsErrore> lst = Utility.ClsException.GetListaMessaggiErrore();
                    if (lst != null)
                    {
                        foreach (Utility.ClsErrore errore in lst)
                        {
                            // Each message raised while saving is appended on its own line, so two
                            // failures give two lines in strErrori.
                            strErrori += errore.Descrizione + Environment.NewLine;
                        }
                    }

                    Utility.ClsException.AzzeraListaMessaggiErrore();
                    Utility.ClsException.TipoMessaggio = oldType;

                    return false;
                }

                Utility.ClsException.AzzeraListaMessaggiErrore();
                Utility.ClsException.TipoMessaggio = oldType;

                idDocumento = documento.IdDocumento.Value;
                return true;
            }
            catch (Exception ex)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }

        #endregion Metodi
    }

    [Serializable()]
    public class ClsAS_IndiciPacchetti_Collection : List<ClsAS_IndiciPacchetti>
    {
        #region Variabili

        private int _totaleRighePerPaginazione;

        #endregion Variabili

        #region Metodi

        public ClsAS_IndiciPacchetti_Collection()
            : base()
        {
        }

        #endregion Metodi

        #region Properties

        public int TotaleRighePerPaginazione
        { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }

        #endregion Properties
    }
}

/*
 * Stores and retrieves rows of a passive-notification table and files incoming SDI notifications
 * into it. AggiornaNotifica is the entry point for a new notification. It first saves the
 * notification's EML file as a document in the category read from the parameters, then fills a new
 * instance with that category/document pair, the XML text and the errors, and calls Insert.
 * Instances map to and from Model.DB records through ValorizzaRecord and ValorizzaClasseByDB.
 * Delete removes the linked document before the row and needs Gestione permission on it. Document
 * calls run with ClsException's shared message mode switched off and then restored.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsFE_Consolle_Notifiche_Passive : Cls_Base
    {
        #region "parametri"

        /// <summary>
        /// Primary key: null on a new instance until Insert assigns it, or filled from a record by
        /// the lookups.
        /// </summary>
        private int? _Id_Notifica;
        private string _CodiceDitta;
        private string _NomeFattura;
        private string _Id_Sdi;
        private int? _CodiceCategoria;
        /// <summary>
        /// Together with CodiceCategoria this identifies the linked document; Delete does nothing
        /// unless both are set.
        /// </summary>
        private int? _ChiaveRecordCategoria;
        private string _Tipo;
        private DateTime? _DataArrivoMail;
        /// <summary>
        /// Holds the whole XML text of the notification, not a path; AggiornaNotifica fills it with
        /// OuterXml or leaves it an empty string.
        /// </summary>
        private string _FileXml;
        private short? _TipoPec;
        private string _Oggetto;
        private short? _TipoSDI;
        private string _Errori;
        private string _Descrizione;
        /// <summary>
        /// Filled from nSDI.uniqueMessageId_EmailNotifica by AggiornaNotifica and used as the
        /// search value in GetByU_IdNotifica.
        /// </summary>
        private string _U_IdNotifica;
        private string _MessaggeId;
        private string _Obsoleta;
        /// <summary>
        /// Written to the record as the string "S" or "N"; when read back only "S" gives true, so
        /// null or any other text becomes false.
        /// </summary>
        private bool _SyncroPec;

        #endregion

        #region "proprietà"
        public int? Id_Notifica
        {
            get { return _Id_Notifica; }
            set { _Id_Notifica = value; }
        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        public string NomeFattura
        {
            get { return _NomeFattura; }
            set { _NomeFattura = value; }
        }
        public string Id_Sdi
        {
            get { return _Id_Sdi; }
            set { _Id_Sdi = value; }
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
        public DateTime? DataArrivoMail
        {
            get { return _DataArrivoMail; }
            set { _DataArrivoMail = value; }
        }
        public string FileXml
        {
            get { return _FileXml; }
            set { _FileXml = value; }
        }
        public short? TipoPec
        {
            get { return _TipoPec; }
            set { _TipoPec = value; }
        }
        public string Oggetto
        {
            get { return _Oggetto; }
            set { _Oggetto = value; }
        }
        public short? TipoSDI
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
        public string MessaggeId
        {
            get { return _MessaggeId; }
            set { _MessaggeId = value; }
        }
        public string Obsoleta
        {
            get { return _Obsoleta; }
            set { _Obsoleta = value; }
        }
        public bool SyncroPec
        {
            get { return _SyncroPec; }
            set { _SyncroPec = value; }
        }
        #endregion

        #region "constructor"

        private const string NomeClasse = "ClsFE_Consolle_Notifiche_Passive";

        public ClsFE_Consolle_Notifiche_Passive() : base()
        {
            
        }

        /// <summary>
        /// Passes senderPerGestore to Cls_Base unchanged; every instance built inside this class
        /// uses the parameterless constructor instead.
        /// </summary>
        public ClsFE_Consolle_Notifiche_Passive(object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion

        #region "metodi pubblici"

        #region "db"
        /// <summary>
        /// Builds a fresh record from the current property values, key included; Update and Delete
        /// pass that record to the data layer as is, while Insert overwrites its key first.
        /// </summary>
        private Model.DB.FE_Consolle_Notifiche_Passive ValorizzaRecord()
        {
            Model.DB.FE_Consolle_Notifiche_Passive objDb = new Model.DB.FE_Consolle_Notifiche_Passive();
            objDb.Id_Notifica = Id_Notifica;
            objDb.CodiceDitta = CodiceDitta;
            objDb.NomeFattura = NomeFattura;
            objDb.Id_Sdi = Id_Sdi;
            objDb.CodiceCategoria = CodiceCategoria;
            objDb.ChiaveRecordCategoria = ChiaveRecordCategoria;
            objDb.Tipo = Tipo;
            objDb.DataArrivoMail = DataArrivoMail;
            objDb.FileXml = FileXml;
            objDb.TipoPec = TipoPec;
            objDb.Oggetto = Oggetto;
            objDb.TipoSDI = TipoSDI;
            objDb.Errori = Errori;
            objDb.Descrizione = Descrizione;
            objDb.U_IdNotifica = U_IdNotifica;
            objDb.MessaggeId = MessaggeId;
            objDb.Obsoleta = Obsoleta;
            objDb.SyncroPec = SyncroPec ? "S" : "N";
            return objDb;
        }
        /// <summary>
        /// Inverse of ValorizzaRecord: copies each column into a new instance, turning the "S"/"N"
        /// text of SyncroPec back into a bool.
        /// </summary>
        private static ClsFE_Consolle_Notifiche_Passive ValorizzaClasseByDB(Model.DB.FE_Consolle_Notifiche_Passive objDb)
        {
            ClsFE_Consolle_Notifiche_Passive objBF = new ClsFE_Consolle_Notifiche_Passive();
            objBF.Id_Notifica = objDb.Id_Notifica;
            objBF.CodiceDitta = objDb.CodiceDitta;
            objBF.NomeFattura = objDb.NomeFattura;
            objBF.Id_Sdi = objDb.Id_Sdi;
            objBF.CodiceCategoria = objDb.CodiceCategoria;
            objBF.ChiaveRecordCategoria = objDb.ChiaveRecordCategoria;
            objBF.Tipo = objDb.Tipo;
            objBF.DataArrivoMail = objDb.DataArrivoMail;
            objBF.FileXml = objDb.FileXml;
            objBF.TipoPec = objDb.TipoPec;
            objBF.Oggetto = objDb.Oggetto;
            objBF.TipoSDI = objDb.TipoSDI;
            objBF.Errori = objDb.Errori;
            objBF.Descrizione = objDb.Descrizione;
            objBF.U_IdNotifica = objDb.U_IdNotifica;
            objBF.MessaggeId = objDb.MessaggeId;
            objBF.Obsoleta = objDb.Obsoleta;
            objBF.SyncroPec = (objDb.SyncroPec == "S" ? true : false);
            return objBF;
        }
        /// <summary>
        /// Computes the key as the current maximum plus one (a maximum of 41 gives 42), ignoring
        /// any Id_Notifica already set. A return of -1 from the record's Insert counts as failure,
        /// and only on success is the new key copied back to Id_Notifica. Error text is appended to
        /// strError, never replacing it.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive objDb = ValorizzaRecord();
                objDb.Id_Notifica = Model.DB.FE_Consolle_Notifiche_Passive.GetMaxCodice() + 1;
                if (objDb.Insert() != -1)
                {
                    Id_Notifica = objDb.Id_Notifica;
                    return true;
                }
                strError += "Errore nel salvataggio dei dati della consolle notifiche passive. ";
                return false;
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Success means only that no exception was raised; the record's Update result is not
        /// inspected, and errors are appended to strError.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Loads the row by key and delegates to the instance Delete. When no row matches, GetByPk
        /// returns an empty instance whose null category fields make Delete return false.
        /// </summary>
        public static bool Delete(int idNotifica, ref string strError)
        {
            ClsFE_Consolle_Notifiche_Passive classe = GetByPk(idNotifica);
            return classe.Delete(ref strError);
        }
        /// <summary>
        /// Returns true only when both category fields are set, the user has Gestione permission on
        /// the document, and the document is either not found or deleted without error; the row is
        /// then removed. Without permission, or with a null category field, it returns false and
        /// adds nothing to strError.
        /// </summary>
        public bool Delete(ref string strError)
        {
            try
            {
                // deleteDocumento stays true unless CancellaRevisioni is MAI, or is Batch with
                // CancellaRevisioniBatch MAI. For example, Batch with MAI gives false. The flag is
                // passed as the first argument of CancellaDocumento.
                bool deleteDocumento = true;
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.MAI)
                {
                    deleteDocumento = false;
                }
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.Batch)
                {
                    if (ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.MAI)
                    {
                        deleteDocumento = false;
                    }
                }
                if (CodiceCategoria != null && ChiaveRecordCategoria != null)
                {
                    //solo chi ha i permessi in gestione allora può eliminare il messaggio
                    if (ClsDocumento.GetPermessoDocumento(CodiceCategoria.Value, ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.Gestione)
                    {
                        // Saves the shared message mode and clears pending errors so the lookup
                        // raises no message; the mode is put back right after the call.
                        ClsStrutture.enumMessaggeType TipoMessaggioPrecedente = ClsException.TipoMessaggio;
                        ClsException.AzzeraListaMessaggiErrore();
                        ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoMessaggio;
                        ClsDocumento Documento = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value, ClsFramework.CodiceDitta, false, false);
                        ClsException.TipoMessaggio = TipoMessaggioPrecedente;
                        if (Documento != null)
                        {
                            string strErr = "";
                            // A failed document deletion stops here, leaving the notification row
                            // in place and appending the document's error text to strError.
                            if (Documento.CancellaDocumento(deleteDocumento, true, true, true, out strErr) == false)
                            {
                                strError += strErr;
                                return false;
                            }
                        }
                        // The record is rebuilt from the current properties, so Id_Notifica must
                        // hold this row's key for the right row to be deleted.
                        Model.DB.FE_Consolle_Notifiche_Passive objDb = ValorizzaRecord();
                        objDb.Delete();
                        return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                strError += "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Never returns null for a missing row: it returns a new instance with every property
        /// unset and SyncroPec false. Null comes back only when an exception has been logged
        /// through ClsException.GestException.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive GetByPk(int id)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive objDb = Model.DB.FE_Consolle_Notifiche_Passive.GetByPk(id);
                ClsFE_Consolle_Notifiche_Passive objBF = new ClsFE_Consolle_Notifiche_Passive();
                if (objDb != null)
                {
                    objBF = ValorizzaClasseByDB(objDb);
                }
                return objBF;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        /// <summary>
        /// Returns null both when the data layer returns null and on an exception; otherwise it
        /// returns one instance per record, in the order the data layer gives them.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByPkNomeFatturaId_Sdi(object NomeFattura, object Id_Sdi)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive_Collection listaDb = Model.DB.FE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(NomeFattura, Id_Sdi);
                ClsFE_Consolle_Notifiche_Passive_Collection listaBF = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (listaDb != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche_Passive objDb in listaDb)
                    {
                        listaBF.Add(ValorizzaClasseByDB(objDb));
                    }
                    return listaBF;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPkNomeFatturaId_Sdi");
                return null;
            }
        }
        /// <summary>
        /// Passes the two keys straight to the data layer; as in GetByPkNomeFatturaId_Sdi, a null
        /// list from it gives null here, not an empty collection.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByPkDocumento(object idCategoria, object idDocumento)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive_Collection listaDb = Model.DB.FE_Consolle_Notifiche_Passive.GetByPkDocumento(idCategoria, idDocumento);
                ClsFE_Consolle_Notifiche_Passive_Collection listaBF = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (listaDb != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche_Passive objDb in listaDb)
                    {
                        listaBF.Add(ValorizzaClasseByDB(objDb));
                    }
                    return listaBF;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPkDocumento");
                return null;
            }
        }
        /// <summary>
        /// Unlike the two lookups above, this returns an empty collection when the data layer
        /// returns null, and null only on an exception.
        /// </summary>
        public static ClsFE_Consolle_Notifiche_Passive_Collection GetByU_IdNotifica(string U_IdNotifica)
        {
            try
            {
                Model.DB.FE_Consolle_Notifiche_Passive_Collection listaDb = Model.DB.FE_Consolle_Notifiche_Passive.GetByU_IdNotifica(U_IdNotifica);
                ClsFE_Consolle_Notifiche_Passive_Collection listaBF = new ClsFE_Consolle_Notifiche_Passive_Collection();
                if (listaDb != null)
                {
                    foreach (Model.DB.FE_Consolle_Notifiche_Passive objDb in listaDb)
                    {
                        listaBF.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return listaBF;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByU_IdNotifica");
                return null;
            }
        }
        #endregion
        #endregion

        #region "metodi"
        /// <summary>
        /// Saves the file at pathFile as a new document in the notification category and returns
        /// its category and key through the ref parameters. strErrori is assigned in the
        /// missing-category case and appended to in every other failure.
        /// </summary>
        private static bool InsertFileNotificaPassiva(string pathFile, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {

                #region l'id categoria viene valorizzato da parametri
                // 0 from the parameters means no category is configured; both outputs are then 0
                // and nothing is saved.
                idCategoria = ClsParametri.getIdCategoriaNotifichePassive();
                if (idCategoria == 0)
                {
                    idDocumento = 0;
                    strErrori = "Categorie notifiche passive non associata.";
                    return false;
                }
                #endregion

                #region file eml
                ChilkatWrapper.EmailWrapper emailObj = new ChilkatWrapper.EmailWrapper(UtilityBF.PathChilkat());

                #region creazione oggetto documento
                ClsDocumento Documento = null;
                // If the file parses as EML, the document is created with mail metadata taken from
                // it; otherwise it is created as a plain document in the same category.
                if (emailObj.LoadEml(pathFile))
                {
                    // è un file eml
                    ClsOutlook objMail = new ClsOutlook();
                    objMail.Data = emailObj.LocalDate;
                    objMail.Testo = emailObj.Body;
                    objMail.Oggetto = emailObj.Subject;
                    objMail.Mittente = emailObj.FromAddress;
                    objMail.IdMsgOutlook = emailObj.GetHeaderFieldMessageID;
                    for (int i = 0; i < emailObj.NumTo; i++)
                    {
                        objMail.Destinatario += emailObj.GetTo(i) + ";";
                    }
                    objMail.Destinatario = emailObj.FromAddress;
                    objMail.Tipo = "INGRESSO";
                    // Created with key 0; the key actually used is read from IdDocumento only
                    // after SalvaDocumento succeeds.
                    Documento = ClsDocumento.GetDocumentoById(idCategoria, 0, ClsFramework.CodiceDitta, true, objMail, false);
                }
                else
                {
                    // è un file qualunque
                    Documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                }
                #endregion
                #endregion
                // The file content is loaded into the document, and its full path and bare file
                // name are recorded before saving.
                Documento.LoadStreamFromfile(pathFile, false);
                Documento.PathCompletoFile = pathFile;
                string nomeDocumento = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                Documento.SetNomeFile(nomeDocumento);

                //se bMantieniFile, non cancello il file eml, altrimenti, il salvataggio del documento cancellerà il file e poi lo ricreerà, non potendo preservare il file eml (che è un file read only).
                Documento.MantieniFileOriginale = bMantieniFile;
                // Message mode is switched off and the error list cleared so that SalvaDocumento's
                // errors are collected rather than shown; both exits below clear the list and
                // restore the mode.
                ClsStrutture.enumMessaggeType TipoMessaggioPrecedente = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.NoMessaggio;
                ClsException.AzzeraListaMessaggiErrore();
                if (!Documento.SalvaDocumento())
                {
                    // Errore nel salvataggio del documento
                    List<ClsErrore> listErrori = ClsException.GetListaMessaggiErrore();
                    // Each collected error becomes one line of strErrori.
                    if (listErrori != null)
                    {
                        foreach (ClsErrore errore in listErrori)
                        {
                            strErrori += errore.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = TipoMessaggioPrecedente;
                    return false;
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = TipoMessaggioPrecedente;
                // If SalvaDocumento left IdDocumento null, .Value throws and the catch below
                // reports it as a failure.
                idDocumento = Documento.IdDocumento.Value;
                return true;
            }
            catch (Exception ex)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Returns true once both the document and the row are saved. For a document failure, a row
        /// failure or any exception, it returns false with strerrore set to the notification
        /// summary followed by the cause, replacing any earlier value.
        /// </summary>
        public static bool AggiornaNotifica(ZalvoLia.DatiNotificheSdi nSDI, ref string strerrore)
        {
            // Built before the try so the catch can prefix it too. It lists the type, the invoice
            // file name without extension, the SDI id and both file paths, one per line after a
            // dashed rule.
            string dettaglioNotifica = string.Format("\r\n{0}\r\n{1}\r\n{2}\r\n{3}\r\n{4}\r\n{5}\r\n{6}", "-----------------------------------------------",
                                                                                                    "Notifica SDI",
                                                                                                    "Tipo notifica: " + nSDI.tipo.ToString(),
                                                                                                    "Fattura di riferimento: " + System.IO.Path.GetFileNameWithoutExtension(nSDI.nomeFileFattura),
                                                                                                  "Id SDI: " + nSDI.idSdi,
                                                                                                    "Path file EML: " + nSDI.pathFileEml,
                                                                                                    "Path file XML: " + nSDI.pathFileXml);
            try
            {
                string _nomeFileFatturaa = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nSDI.nomeFileFattura);
                if (!string.IsNullOrEmpty(nSDI.nomeFileFattura))
                {
                    int _cntPunti = nSDI.nomeFileFattura.ToCharArray().Count(x => x == '.');
                    if (_cntPunti == 1)
                    {
                        _nomeFileFatturaa = nSDI.nomeFileFattura;
                    }
                }

                // Numeric value of nSDI.tipo, later narrowed to short for TipoSDI.
                int tipoSDI = Convert.ToInt32(nSDI.tipo);
                string xmlContent = "";
                // The XML is loaded only if the file exists; otherwise FileXml stays empty. A null
                // XmlResolver stops the load from fetching external DTDs or entities.
                if (ClsGestoreFiles.EsistenzaFile(nSDI.pathFileXml, false) == true)
                {
                    System.Xml.XmlDocument xmlDoc = new System.Xml.XmlDocument();
                    xmlDoc.XmlResolver = null;
                    xmlDoc.Load(nSDI.pathFileXml);
                    xmlContent = xmlDoc.OuterXml;
                }
                string strErrori = "";
                // Null or empty entries are dropped; for example {"E1", "", "E2"} gives "E1" and
                // "E2", each followed by a newline.
                if (nSDI.errori != null)
                {
                    foreach (string oneError in nSDI.errori)
                    {
                        if (!string.IsNullOrEmpty(oneError))
                        {
                            strErrori += oneError + Environment.NewLine;
                        }
                    }

                }

                int idCategoria = 0;
                int idDocumento = 0;
                string strIErrori = "";
                // true keeps the EML file on disk while the document is saved, as the note in
                // InsertFileNotificaPassiva explains.
                bool mantieniFile = true;

                if (!InsertFileNotificaPassiva(nSDI.pathFileEml, ref idCategoria, ref idDocumento, mantieniFile, ref strIErrori))
                {
                    strerrore = dettaglioNotifica + Environment.NewLine + "Errore in salvataggio notifica nella categoria delle notifiche: " + strIErrori;
                    return false;
                }
                // The new row links back to the saved document through CodiceCategoria and
                // ChiaveRecordCategoria; Id_Notifica is left null for Insert to assign.
                ClsFE_Consolle_Notifiche_Passive record = new ClsFE_Consolle_Notifiche_Passive();

                record.CodiceDitta = ClsFramework.CodiceDitta;
                record.NomeFattura = nSDI.fatturaPassiva.nomeFileNoExt;
                record.Id_Sdi = nSDI.idSdi;
                record.CodiceCategoria = idCategoria;
                record.ChiaveRecordCategoria = idDocumento;
                // Fixed values for every notification filed here: Tipo "F", Obsoleta "N",
                // SyncroPec false.
                record.Tipo = "F";
                record.DataArrivoMail = nSDI.dataArrivoMail;
                record.FileXml = xmlContent;
                record.TipoSDI = (short)tipoSDI;
                record.Errori = strErrori;
                record.Descrizione = nSDI.descrizione;
                record.U_IdNotifica = nSDI.uniqueMessageId_EmailNotifica;
                record.Obsoleta = "N";
                record.SyncroPec = false;

                // strIErrori is reused here; it is still empty because InsertFileNotificaPassiva
                // succeeded, so only Insert's message ends up in strerrore.
                if (!record.Insert(ref strIErrori))
                {
                    strerrore = dettaglioNotifica + Environment.NewLine + "Errore in salvataggio notifica nella tabella BF delle notifiche: " + strIErrori;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strerrore = dettaglioNotifica + ex.ToString();
                return false;
            }
        }
        #endregion
    }
}

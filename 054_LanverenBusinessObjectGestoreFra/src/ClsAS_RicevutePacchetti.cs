/*
 * Wraps rows of the receipt table AS_RicevutePacchetti and creates new receipts from a transfer
 * report. CRUD and lookups copy values between this object and a data-layer record through
 * ValorizzaRecord and ValorizzaClasseByDB. InsertRicevutaVersamento is the main path: it
 * serializes a RapportoDiVersamento to XML, signs it, and stores the signed file as a document in
 * the receipts category via InsertFileRicevute. It then saves a receipt row that points at that
 * document through CodiceCategoria and IdCampo and holds the XML text. GetAllDocByCodicelotto
 * reads those two fields back to list a lot's stored documents.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using static Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles;
using IOPath = System.IO.Path;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAS_RicevutePacchetti : Cls_Base
    {
        private int? _Id_Ricevuta;
        private string _TipoRicevuta;
        private int? _Codicelotto;
        private string _CodiceDitta;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento;
        private string _Esito;
        private DateTime? _DataCreazione;
        private string _CodiceAnagraficaDittaZalveNix;
        private int? _CodiceCategoria;
        /// <summary>
        /// Holds the report as XML text; InsertRicevutaVersamento fills it with the serialized
        /// RapportoDiVersamento, the form before signing.
        /// </summary>
        private string _FileXml;
        /// <summary>
        /// Together with CodiceCategoria, identifies the stored signed document: IdCampo is the
        /// document id and CodiceCategoria its category. InsertRicevutaVersamento sets both, and
        /// Delete and GetAllDocByCodicelotto read them.
        /// </summary>
        private int? _IdCampo;
        private const string NomeClasse = "clsAS_RicevutePacchetti";

        public int? Id_Ricevuta
        {
            get { return _Id_Ricevuta; }
            set { _Id_Ricevuta = value; }
        }

        public string TipoRicevuta
        {
            get { return _TipoRicevuta; }
            set { _TipoRicevuta = value; }
        }
        public int? Codicelotto
        {
            get { return _Codicelotto; }
            set { _Codicelotto = value; }
        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        public int? TipoDocumento
        {
            get { return _TipoDocumento; }
            set { _TipoDocumento = value; }
        }
        public string ClasseRaggruppamento
        {
            get { return _ClasseRaggruppamento; }
            set { _ClasseRaggruppamento = value; }
        }
        public string Esito
        {
            get { return _Esito; }
            set { _Esito = value; }
        }
        public DateTime? DataCreazione
        {
            get { return _DataCreazione; }
            set { _DataCreazione = value; }
        }
        public string CodiceAnagraficaDittaZalveNix
        {
            get { return _CodiceAnagraficaDittaZalveNix; }
            set { _CodiceAnagraficaDittaZalveNix = value; }
        }
        public int? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        public string FileXml
        {
            get { return _FileXml; }
            set { _FileXml = value; }
        }
        public int? IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }
        #region COSTRUTTORI

        public ClsAS_RicevutePacchetti()
        {

        }

        public ClsAS_RicevutePacchetti(object senderPerGestore)
            : base(senderPerGestore)
        {

        }

        #endregion

        #region METODI PRIVATI

        /// <summary>
        /// Copies all twelve properties into a new data-layer record. Insert, Update and Delete
        /// each start from it, so the record reflects the properties at call time.
        /// </summary>
        private AS_RicevutePacchetti ValorizzaRecord()
        {

            AS_RicevutePacchetti objRecord = new AS_RicevutePacchetti
            {
                Id_Ricevuta = Id_Ricevuta,
                TipoRicevuta = TipoRicevuta,
                Codicelotto = Codicelotto,
                CodiceDitta = CodiceDitta,
                TipoDocumento = TipoDocumento,
                ClasseRaggruppamento = ClasseRaggruppamento,
                Esito = Esito,
                DataCreazione = DataCreazione,
                CodiceAnagraficaDittaZalveNix = CodiceAnagraficaDittaZalveNix,
                CodiceCategoria = CodiceCategoria,
                FileXml = FileXml,
                IdCampo = IdCampo
            };
            return objRecord;
        }

        /// <summary>
        /// Builds a detached instance from a fetched record with the parameterless constructor;
        /// objDb must not be null.
        /// </summary>
        private static ClsAS_RicevutePacchetti ValorizzaClasseByDB(AS_RicevutePacchetti objDb)
        {
            ClsAS_RicevutePacchetti objClasse = new ClsAS_RicevutePacchetti()
            {
                Id_Ricevuta = objDb.Id_Ricevuta,
                TipoRicevuta = objDb.TipoRicevuta,
                Codicelotto = objDb.Codicelotto,
                CodiceDitta = objDb.CodiceDitta,
                TipoDocumento = objDb.TipoDocumento,
                ClasseRaggruppamento = objDb.ClasseRaggruppamento,
                Esito = objDb.Esito,
                DataCreazione = objDb.DataCreazione,
                CodiceAnagraficaDittaZalveNix = objDb.CodiceAnagraficaDittaZalveNix,
                CodiceCategoria = objDb.CodiceCategoria,
                FileXml = objDb.FileXml,
                IdCampo = objDb.IdCampo
            };
            return objClasse;
        }
        #endregion

        #region METODI PUBBLICI

        /// <summary>
        /// Assigns the key itself as the current maximum plus one, overwriting any value already in
        /// Id_Ricevuta; for example, a maximum of 41 gives 42. The new key is copied back to this
        /// object only when the data layer's Insert returns something other than -1. strError is
        /// appended to, not replaced, so messages accumulate across calls; the catch adds only
        /// ex.Message.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                AS_RicevutePacchetti objDB = ValorizzaRecord();
                objDB.Id_Ricevuta = AS_RicevutePacchetti.GetMaxCodice() + 1;
                if (objDB.Insert() != -1)
                {
                    Id_Ricevuta = objDB.Id_Ricevuta;
                    return true;
                }
                else
                    strError = strError + "Errore nel salvataggio dei dati ricevuta. ";
                return false;

            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Appends ex.Message to strError on failure; success leaves strError as it was.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                AS_RicevutePacchetti objAS_RicevutePacchetti = ValorizzaRecord();
                objAS_RicevutePacchetti.Update();
                return true;

            }
            catch (Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The row is deleted first; the stored document is deleted afterwards, and only when
        /// bDeleteFile is true. That step reads CodiceCategoria.Value and IdCampo.Value, so a null
        /// in either throws into the catch, and false is returned after the row delete has already
        /// run. err is set to empty at the start.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            try
            {
                err = "";
                AS_RicevutePacchetti objAS_RicevutePacchetti = ValorizzaRecord();

                //elimina ricevuta

                objAS_RicevutePacchetti.Delete();
                if (bDeleteFile)
                    ClsDocumento.GetDocumentoById(objAS_RicevutePacchetti.CodiceCategoria.Value,
                                            objAS_RicevutePacchetti.IdCampo.Value, false).CancellaDocumento(true, false, true, out err);
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        #endregion

        /// <summary>
        /// Null when no row matches codice or when an exception occurs; the exception is logged
        /// under GetByPk.
        /// </summary>
        public static ClsAS_RicevutePacchetti GetByPk(int codice)
        {
            try
            {
                AS_RicevutePacchetti objAS_RicevutePacchetti = AS_RicevutePacchetti.GetByPk(codice);

                //Verifica stato null
                if (objAS_RicevutePacchetti != null)
                {
                    ClsAS_RicevutePacchetti objClasse = ValorizzaClasseByDB(objAS_RicevutePacchetti);

                    return objClasse;
                }
                return null;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the data layer returns null, and null only after a
        /// logged exception.
        /// </summary>
        public static clsAS_RicevutePacchetti_Collection GetAllCollection()
        {
            try
            {
                AS_RicevutePacchetti_Collection objAS_RicevutePacchetti_Collection = AS_RicevutePacchetti.GetAllCollection();

                //Verifica stato null
                clsAS_RicevutePacchetti_Collection objClasse_Collection = new clsAS_RicevutePacchetti_Collection();
                if (objAS_RicevutePacchetti_Collection != null)
                {
                    //Valorizza classe dal DB
                    foreach (AS_RicevutePacchetti objDB in objAS_RicevutePacchetti_Collection)
                    {
                        ClsAS_RicevutePacchetti objClasse = ValorizzaClasseByDB(objDB);
                        objClasse_Collection.Add(objClasse);
                    }
                }

                return objClasse_Collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Same conversion as GetAllCollection, limited to the receipts whose lot code is idLotto.
        /// </summary>
        public static clsAS_RicevutePacchetti_Collection GetAllByCodicelotto(int idLotto)
        {
            try
            {
                AS_RicevutePacchetti_Collection objAS_RicevutePacchetti_Collection = AS_RicevutePacchetti.GetByCodicelotto(idLotto);

                //Verifica stato null
                clsAS_RicevutePacchetti_Collection objClasse_Collection = new clsAS_RicevutePacchetti_Collection();
                if (objAS_RicevutePacchetti_Collection != null)
                {
                    //Valorizza classe dal DB
                    foreach (AS_RicevutePacchetti objDB in objAS_RicevutePacchetti_Collection)
                    {
                        ClsAS_RicevutePacchetti objClasse = ValorizzaClasseByDB(objDB);
                        objClasse_Collection.Add(objClasse);
                    }
                }

                return objClasse_Collection;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllByCodicelotto");
                return null;
            }
        }

        /// <summary>
        /// Groups one lot's stored document ids by category. For receipts (CodiceCategoria 5,
        /// IdCampo 10), (5, 12) and (7, 3) the result is {5: [10, 12], 7: [3]}, with ids in load
        /// order. Both fields must be set on each receipt, because .Value throws on null. There is
        /// no try here, so a null returned by GetAllByCodicelotto after an exception makes the
        /// foreach throw.
        /// </summary>
        public static Dictionary<int, List<int>> GetAllDocByCodicelotto(int idLotto)
        {

            Dictionary<int, List<int>> dictDocumentiRicevute = new Dictionary<int, List<int>>();
            foreach (ClsAS_RicevutePacchetti item in GetAllByCodicelotto( idLotto))
            {
                // The first receipt of a category starts that category's list; later ones go to
                // the else branch, which appends to the existing list.
                if (!dictDocumentiRicevute.Keys.Contains(item.CodiceCategoria.Value))
                {
                    List<int> lst = new List<int>();
                    lst.Add(item.IdCampo.Value);
                    dictDocumentiRicevute.Add(item.CodiceCategoria.Value, lst);
                }else
                    dictDocumentiRicevute.First(x => x.Key == item.CodiceCategoria.Value).Value.Add(item.IdCampo.Value);
            }
            return dictDocumentiRicevute;
        }

        #region REGION RICEVUTA

        #region NOMI FILES TEMPORANEI

        /// <summary>
        /// Fixed file names under the App folder, so each call overwrites the files of the same
        /// name.
        /// </summary>
        private const string NOME_FILE_RAPPORTO = "RapportoDiVersamento.xml";
        #endregion
        #region NOMI FILES FIRMATI

        private const string NOME_FILE_RAPPORTO_FIRMATO = "RapportoDiVersamento.xml.p7m";
        #endregion

        /// <summary>
        /// Steps must run in this order. The report is written to a temporary XML file and signed
        /// into the .p7m file. The signed file is then stored as a document, which yields the
        /// idCategoria and idDocumento the receipt row references. If storing fails, error is
        /// replaced by a prefixed message and false is returned before the temporary files are
        /// deleted. ricevuta is assigned the new object even when its Insert fails.
        /// </summary>
        public static bool InsertRicevutaVersamento(RapportoDiVersamento _objRapportoDiVersamento, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, string _TipoRicevuta, int CodLotto, ref ClsAS_RicevutePacchetti ricevuta, ref string error)
        {
            try
            {
                // Creates PATH_APPLICAZIONE\App if it is missing, since both temporary files are
                // written there.
                string strPathAppTemp = ClsFramework.PATH_APPLICAZIONE + "\\App";
                if(!ClsGestoreFiles.EsistenzaCartella(strPathAppTemp, false))
                    ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);

                string strNomeFileTemp = IOPath.Combine(strPathAppTemp, NOME_FILE_RAPPORTO);
                string strNomeFileFirmato = IOPath.Combine(strPathAppTemp, NOME_FILE_RAPPORTO_FIRMATO);

                XmlSerializer _objXmlSerializerRapportoVersamento = new XmlSerializer(typeof(RapportoDiVersamento));
                // Writes the XML before signing to the temporary file that FirmaFileNonFirmato
                // reads next.
                SerializeStreamWrite(strNomeFileTemp, _objRapportoDiVersamento, _objXmlSerializerRapportoVersamento, false);

                int idCategoria = 0;
                int idDocumento = 0;

                // Firmo il file XML
                _objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma,strNomeFileTemp, strNomeFileFirmato, false, false);
                

                // Passes true through to the document's MantieniFileOriginale; both temporary
                // files are then removed here explicitly.
                if (!InsertFileRicevute(strNomeFileFirmato,  CodLotto, ref idCategoria,  ref idDocumento, true, ref error))
                {
                    error = "Errore in salvataggio della ricevuta nella categoria apposito: " + error;
                    return false;
                }

                ClsGestoreFiles.DeleteFile(strNomeFileTemp, false);
                ClsGestoreFiles.DeleteFile(strNomeFileFirmato, false);

                // Serializes the same report a second time, into memory as UTF-8, to get the text
                // stored in FileXml; the temporary file has already been deleted.
                System.IO.MemoryStream objMemoryStreamRapportoVersametno = new System.IO.MemoryStream();

                // Create XmlTextWriter using the MemoryStream.
                XmlTextWriter _objXtwRapportoVersamento = new XmlTextWriter(objMemoryStreamRapportoVersametno, System.Text.Encoding.UTF8);




                // Serialize using the XmlTextWriter.
                _objXmlSerializerRapportoVersamento.Serialize(_objXtwRapportoVersamento, _objRapportoDiVersamento);
                objMemoryStreamRapportoVersametno.Seek(0, System.IO.SeekOrigin.Begin);
                System.IO.StreamReader objSR22 = new System.IO.StreamReader(objMemoryStreamRapportoVersametno, System.Text.Encoding.UTF8);
                string strVersatore = objSR22.ReadToEnd();
                // The text is taken from the whole buffer through ToArray, whatever the reader's
                // position.
                strVersatore = System.Text.Encoding.UTF8.GetString(objMemoryStreamRapportoVersametno.ToArray());

                ricevuta = new ClsAS_RicevutePacchetti();
                ricevuta.ClasseRaggruppamento = _objRapportoDiVersamento.DatiGenerali.ClasseRaggruppamento;
                ricevuta.CodiceAnagraficaDittaZalveNix = _objRapportoDiVersamento.DatiGenerali.CodiceAnagraficaDittaZalveNix;
                ricevuta.IdCampo = idDocumento;
                ricevuta.CodiceCategoria = idCategoria;
                ricevuta.CodiceDitta = _objRapportoDiVersamento.DatiGenerali.CodiceDitta;
                // The lot code comes from the report's DatiGenerali.ID, not from the CodLotto
                // parameter, which only affects the stored file name.
                ricevuta.Codicelotto = Convert.ToInt32(_objRapportoDiVersamento.DatiGenerali.ID);
                ricevuta.DataCreazione = _objRapportoDiVersamento.DatiGenerali.DataVersamento;
                ricevuta.Esito = _objRapportoDiVersamento.DatiGenerali.EsitoVersamento;
                ricevuta.FileXml = strVersatore;
                ricevuta.TipoDocumento = _objRapportoDiVersamento.DatiGenerali.CodiceTipoDocumento;
                ricevuta.TipoRicevuta = _TipoRicevuta;

                // Insert assigns Id_Ricevuta. On failure, error becomes a message starting with a
                // newline, and the signed document stored above remains.
                if (!ricevuta.Insert(ref error))
                {
                    error = Environment.NewLine + "Errore in salvataggio della ricevuta nella tabella delle ricevute: " + error;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Exceptions are recorded in the preservation log as a failed procedure step and
                // also passed to GestException; error is not set on this path.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "InsertRicevutaVersamento", "InsertRicevutaVersamento: Err " + ex.ToString(), "");
                ClsException.GestException("errore in fase di insert della ricevuta. Err: " + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "InsertRicevutaVersamento");
                return false;
            }
        }

        /// <summary>
        /// Stores a file as a new document in the receipts category configured in ClsASFDParametri.
        /// A category id of 0 means none is configured and stops before any document is fetched. On
        /// success idDocumento holds the saved document's id; errors are appended to strErrori.
        /// </summary>
        private static bool InsertFileRicevute(string pathFile, int CodLotto, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
            try
            {
                idCategoria = ClsASFDParametri.getIdCategoriaRicevute();
                if (idCategoria == 0)
                {
                    strErrori = strErrori + "Categoria Ricevute non valorizzata.";
                    idDocumento = 0;
                    return false;
                }
                // Requested with document id 0; the id returned to the caller is read from
                // IdDocumento after SalvaDocumento.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                objDoc.LoadStreamFromfile(pathFile, true);
                objDoc.PathCompletoFile = pathFile;
                string nameFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                //recupero l'id del pkg conservazione
                string idPacchetto = "";
                // With a positive lot code, the package id is prefixed to the file name with no
                // separator, so the stored name is that id followed directly by
                // RapportoDiVersamento.xml.p7m. Otherwise the plain file name is used.
                if (CodLotto > 0)
                {
                    idPacchetto = ClsPacchettoConservazione.GetIdPacchetto(CodLotto);
                }
                objDoc.SetNomeFile(idPacchetto + nameFile);
                objDoc.MantieniFileOriginale = bMantieniFile;
                // Saves the global message type and clears the error list so that, after
                // SalvaDocumento, the list holds only this save's errors. The list is cleared and
                // the message type restored on both the success and failure paths.
                Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType _old_enumMessaggeType = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.CodiceHtml;
                ClsException.AzzeraListaMessaggiErrore();
                if (!objDoc.SalvaDocumento())
                {
                    // Each collected error description is added to strErrori on its own line.
                    List<Lanveren.BusinessObject.Utilities.Utility.ClsErrore> lstErrori = ClsException.GetListaMessaggiErrore();
                    if (lstErrori != null)
                    {
                        foreach (var item in lstErrori)
                        {
                            strErrori = strErrori + item.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = _old_enumMessaggeType;
                    return false;
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = _old_enumMessaggeType;
                idDocumento = objDoc.IdDocumento.Value;

                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }

      


        #endregion
    }

    /// <summary>
    /// List of receipts with a paging total that no method in this file sets.
    /// </summary>
    [Serializable]
    public class clsAS_RicevutePacchetti_Collection : List<ClsAS_RicevutePacchetti>
    {
        public clsAS_RicevutePacchetti_Collection()
        {

        }

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

using System;
using System.Data.SqlClient;
using System.IO;
using System.Linq.Expressions;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Newtonsoft.Json;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsDocumentoDaIntegrare : Cls_Base //base
    {
        #region Variabili private

        private const string NomeClasse = "ClsDocumentoDaIntegrare";
        public static object senderStatico;
        private string pathCompletoFileDowload = String.Empty;
        private bool isFirmato;
        private bool gestisciRevisioni;
        private int? idCategoria;
        private int? idDocumento;
        private Stream streamFile;
        string pathCompletoFile;
        private List<ValoriCorpoDocumento> _valoriCorpo;
        private ClsStrutture.enumPermessi permessoDoc;
        private List<ClsInfoSalvataggio> lstInfoSalvataggio;
        private bool isFileModificato;

        #endregion

        #region procedure And Functions

        /// <summary>
        /// funzione che ritorna l'oggetto documento dati i suoi identificativi.
        /// </summary>
        /// <param name="codCategoria">codice della categoria documenti.</param>
        /// <param name="codDocumento">codice del documento.</param>
        /// <returns>
        /// Oggetto documento.
        /// </returns>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento)
        {
            try
            {
                string nbrep = string.Empty;
                string codtipodoc = string.Empty;
                Stream streamFile = null;
                ClsCategoria clsCategoria = new ClsCategoria(senderStatico);
                ClsDocumento myDocumento = new ClsDocumento(senderStatico);
                myDocumento.IdDocumento = codDocumento;
                myDocumento.IdCategoria = codCategoria;
                myDocumento.StreamFile = streamFile;
                return myDocumento;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetDocumentoById");
                return null;
            }
        }

        #endregion

        #region Proprietà

        public bool IsFirmato
        {
            get { return isFirmato; }
            set { isFirmato = value; }
        }

        public bool GestisciRevisioni
        {
            get { return gestisciRevisioni; }
            set { gestisciRevisioni = value; }
        }

        public int? IdCategoria
        {
            get { return idCategoria; }
            set { idCategoria = value; }
        }

        public int? IdDocumento
        {
            get { return idDocumento; }
            set { idDocumento = value; }
        }

        public Stream StreamFile
        {
            get { return streamFile; }
            set { streamFile = value; }
        }

        public string PathCompletoFile
        {
            get { return pathCompletoFile; }
            set { pathCompletoFile = value; }
        }
        public string PathCompletoFileDowload
        {
            get { return pathCompletoFileDowload; }
            set { pathCompletoFileDowload = value; }
        }
        public System.Collections.Generic.List<ValoriCorpoDocumento> ValoriCorpo
        {
            get { return _valoriCorpo; }
            set { _valoriCorpo = value; }
        }

        public ClsStrutture.enumPermessi PermessoDoc
        {
            get { return permessoDoc; }
            set { permessoDoc = value; }
        }
        public List<ClsInfoSalvataggio> ListaInfoSalvataggio
        {
            get { return lstInfoSalvataggio; }
            set { lstInfoSalvataggio = value; }
        }

        public bool IsFileModificato
        {
            get { return isFileModificato; }
            set { isFileModificato = value; }
        }
        #endregion

        public ClsDocumentoDaIntegrare(object senderPerGestore) : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        public bool SalvaDocumento(List<ClsInfoSalvataggio> lstInfoSalvataggio, bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode)
        {
            try
            {
                TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();
                // mi serve per poter inserire nel campo valore delle chiavi la chiave

                // eseguo tutti i controlli preliminari
                if (ControlliPreliminariFunzioniSDK(lstInfoSalvataggio) == true)
                {
                    // faccio la push delle query nella transazione
                    // Stringa per effettuare insert in base dati da valore chiave
                    SqlCommand myComando = this.InsertAssociaChiaviOggettoSDK(this.IdCategoria, this.IdDocumento, lstInfoSalvataggio, bDaArchiviazioneAutomatica, bDaAssociazioneDifferita, bDaArchiviazioneTramiteBarcode);

                    // aggiungo il comando alla transazione se presente
                    comandi.AddCommand(myComando);//bus_SalvataggioDoc
                }

                TnetSql.ExecuteTransaction(comandi);
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "SalvaDocumento");
                return false;
            }
        }

        public SqlCommand InsertAssociaChiaviOggettoSDK(Int32? codCategoria, Int32? chiaveRecord, List<ClsInfoSalvataggio> datiDaBusiness, bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode)
        {
            try
            {
                string sql = string.Empty;
                if (AssociaChiaviOggettoSDK(codCategoria, chiaveRecord, datiDaBusiness, bDaArchiviazioneAutomatica, bDaAssociazioneDifferita, bDaArchiviazioneTramiteBarcode, out sql))
                {
                    SqlCommand myComando = new SqlCommand(sql);
                    return myComando;
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella creazione del sql command di inserimento del bus_salvataggiodoc:" + ex.ToString(), enumErrorType.ATTENZIONE, "InsertAssociaChiaviOggettoSDK");
                return null;
            }
        }

        /// <summary>
        /// Routine che effettua l'associazione dei valori chiave da gestionale al valore chiave dell'oggetto documentale
        /// </summary>
        /// <param name="codCategoria">valore chiave gestionale categoria documentale</param>
        /// <param name="chiaveRecord">valore chiave record categoria documentale</param>
        /// <param name="datiDaBusiness">array dei campi e dei relativi valori chiave</param>
        /// <param name="bDaArchiviazioneAutomatica">boolean che determina se viene specificato il valore di default per il campo bus_salvaggiodoc.DaArchiviazioneAutomatica, se viene specificato dovrà comunque essere sovrascritto all'occorrenza</param>
        /// <param name="bDaAssociazioneDifferita">boolean che determina se viene specificato il valore di default per il campo bus_salvaggiodoc.DaAssociazioneDifferita, se viene specificato dovrà comunque essere sovrascritto all'occorrenza</param>
        /// <param name="bDaArchiviazioneTramiteBarcode">boolean che determina se viene specificato il valore di default per il campo bus_salvaggiodoc.DaArchiviazioneConBarcode, se viene specificato dovrà comunque essere sovrascritto all'occorrenza</param>
        /// <param name="sql">out, stringa SQL in uscita relativa all'inserimento o aggiornamento</param>
        /// <returns>true or false se l'inserimento è corretto</returns>
        public bool AssociaChiaviOggettoSDK(Int32? codCategoria, Int32? chiaveRecord, List<ClsInfoSalvataggio> datiDaBusiness, bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode, out string sql)
        {
            sql = string.Empty;
            try
            {
                string sqlFin = String.Empty;
                string nomiCampiElementoPrincipale, valoriCampiElementoPrincipale, nomiCampiElementoSecondario, valoriCampiElementoSecondario, bDacorporazioneAutomatica, bDaassociazioneDifferita, bDaarchiviazioneTramiteBarcode, idSalvataggio, valoriComuni;

                ClsInfoSalvataggio elementoPrincipale = new ClsInfoSalvataggio();
                //trovo elemento principale
                if (TrovaElementoPrincipale(datiDaBusiness, out elementoPrincipale) == false) { return false; }

                //comunichiamo con bus_salvataggiodoc
                if (ComponiStringheDaChiaviBus(out nomiCampiElementoPrincipale, out valoriCampiElementoPrincipale, elementoPrincipale, ClsStrutture.enumTipoStringaDaValori.STRINGA_SQL_INSERT_CAMPI_GESTIONALE, false, "", true) == false) { return false; }
                foreach (ClsInfoSalvataggio myElemento in datiDaBusiness)
                {
                    nomiCampiElementoSecondario = string.Empty;
                    valoriCampiElementoSecondario = string.Empty;
                    string idStringa = string.Empty;
                    int valoreIDentity = 0;

                    enumTipologiaProgressivo tipologiaProgressivo = enumTipologiaProgressivo.BUS_SALVATAGGIODOC;
                    int? param = null;
                    if (!Progressivi.TrovaProgressivo(tipologiaProgressivo, param, out valoreIDentity, out idStringa))
                    {
                        return false;
                    }
                    //se non è l'elemento principale allora compongo le stringhe per associare i campi non principali della tabella al valore chiave
                    if (!myElemento.bPrincipale)
                    {
                        if (ComponiStringheDaChiaviBus(out nomiCampiElementoSecondario, out valoriCampiElementoSecondario, myElemento, ClsStrutture.enumTipoStringaDaValori.STRINGA_SQL_INSERT_CAMPI_GESTIONALE, false, "", false) == false) { return false; }
                    }
                    //compongo le stringhe per gestire la da corporazione automatica
                    if (bDaArchiviazioneAutomatica == true && bDaArchiviazioneTramiteBarcode == false) { bDacorporazioneAutomatica = "S"; }
                    else { bDacorporazioneAutomatica = "N"; }

                    if (bDaAssociazioneDifferita == true) { bDaassociazioneDifferita = "S"; }
                    else { bDaassociazioneDifferita = "N"; }
                    //compongo le stringhe per gestire l'archiviazione via barcode
                    if (bDaArchiviazioneTramiteBarcode == true) { bDaarchiviazioneTramiteBarcode = "S"; }
                    else { bDaarchiviazioneTramiteBarcode = "N"; }

                    //sql di insert in bus_salvataggiodoc
                    if (nomiCampiElementoSecondario.Equals(string.Empty))
                    {
                        valoriComuni = nomiCampiElementoPrincipale;
                        sqlFin = valoriCampiElementoPrincipale;
                    }
                    else
                    {
                        valoriComuni = nomiCampiElementoPrincipale + "," + nomiCampiElementoSecondario;
                        sqlFin = valoriCampiElementoPrincipale + "," + valoriCampiElementoSecondario;
                    }

                    sql += @"INSERT INTO BUS_SalvataggioDoc ([Id],CodiceCategoria,ChiaveRecordCategoria,DaArchiviazioneAutomatica,DaAssociazioneDifferita,DaArchiviazioneConBarcode," + valoriComuni + ") SELECT " + valoreIDentity.ToString() + ',' + codCategoria.ToString() + ',' + chiaveRecord.ToString() + ",'" + bDacorporazioneAutomatica + "','" + bDaassociazioneDifferita + "','" + bDaarchiviazioneTramiteBarcode + "'," + sqlFin + ";";
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di associazione record oggetto a record categoria:" + ex.ToString(), enumErrorType.ATTENZIONE, "AssociaChiaviOggettoSDK");
                return false;
            }
        }

        /// <summary>
        /// Routine di controllo preliminari per il salvataggio attraverso oggetto sdk, verifica se le dimensioni degli array passati sono conformi
        /// </summary>
        /// <param name="arraySalvataggio"></param>
        /// <returns></returns>
        public bool ControlliPreliminariFunzioniSDK(List<ClsInfoSalvataggio> arraySalvataggio)
        {
            try
            {
                if (arraySalvataggio == null)
                {
                    return false;
                }
                if (arraySalvataggio.Count < 1)
                {//l'array di salvataggio deve avere almeno un elemento per renderne possibile l'estrazione
                    ClsException.GestException("La dimensione dell'array dei campi di salvataggio e dell'array dei corrispondenti valori deve essere maggiore di zero!", enumErrorType.ATTENZIONE, "ControlliPreliminariFunzioniSDK");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di Controlli Preliminari SDK: " + ex.ToString(), enumErrorType.ATTENZIONE, "ControlliPreliminariFunzioniSDK");
                return false;
            }
        }

        /// <summary>
        /// Routine di composizione stringhe sql (campi associati a gestionale, campi=valore, campi=parameter) per chiamate SDK
        /// estratte da chiavi bus dell'Sdk
        /// </summary>
        /// <param name="nomiCampiChiaveBus">out, stringa dei campi del gestionale associati a BUS</param>
        /// <param name="stringaDaValori">out, stringa per composizione di nomi chiave e relativi valori attuali</param>
        /// <param name="elementoDiLavoro">chiavi di business su cui agisce questa ricerca</param>
        /// <param name="tipo">tipo di stringa sql che deve essere composta</param>
        /// <param name="usaPrefissoTabella">se true nella composizione della stringa sarà attaccato il prefisso tabella per ogni campo in uscita</param>
        /// <param name="prefissoTabella">nome o alias della tabella, utilizzabile nelle stringhe di join</param>
        /// <param name="bConsideraCodiceDittaEAzienda">se true verranno considerati i legami di codditt e aziendabus altrimenti verranno esclusi</param>
        /// <returns>ritorna true o false in base all'esito dell'elaborazione</returns>
        public bool ComponiStringheDaChiaviBus(out string nomiCampiChiaveBus, out string stringaDaValori, ClsInfoSalvataggio elementoDiLavoro, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoStringaDaValori tipo, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda)
        {
            nomiCampiChiaveBus = string.Empty;
            stringaDaValori = string.Empty;
            try
            {
                if (!EseguiComponiStringheDaChiaviBus(out nomiCampiChiaveBus, out stringaDaValori, elementoDiLavoro, tipo, usaPrefissoTabella, prefissoTabella,
                                                                                                                                                bConsideraCodiceDittaEAzienda, true))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di lancio funzione composizione stringa sql per gestionale da valori chiave gestionale:" + ex.ToString(), enumErrorType.ATTENZIONE, "ComponiStringheDaChiaviBus");
                return false;
            }
        }

        /// <summary>
        /// Routine di composizione stringhe sql (campi associati a BUS, campi=valore, campi=parameter)
        /// estratte da chiavi bus dell'Sdk
        /// </summary>
        /// <param name="nomiCampiChiaveBus">out, stringa dei campi dell'SDK associati a BUS</param>
        /// <param name="stringaDaValori">out, stringa per composizione di nomi chiave e relativi valori attuali</param>
        /// <param name="elementoDiLavoro">chiavi di business su cui agisce questa ricerca</param>
        /// <param name="tipo">tipo di stringa sql che deve essere composta</param>
        /// <param name="usaPrefissoTabella">se true nella composizione della stringa sarà attaccato il prefisso tabella per ogni campo in uscita</param>
        /// <param name="prefissoTabella">nome o alias della tabella, utilizzabile nelle stringhe di join</param>
        /// <param name="bConsideraCodiceDittaEAzienda">se true verranno considerati i legami di codditt e aziendabus altrimenti verranno esclusi</param>
        /// <returns>ritorna true o false in base all'esito dell'elaborazione</returns>
        public bool EseguiComponiStringheDaChiaviBus(out string nomiCampiChiaveBus, out string stringaDaValori, ClsInfoSalvataggio elementoDiLavoro, Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumTipoStringaDaValori tipo, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda, bool bPerGestionale)
        {
            nomiCampiChiaveBus = string.Empty;
            stringaDaValori = string.Empty;
            try
            {
                string valore = string.Empty; bool bNull = false;
                if (tipo == ClsStrutture.enumTipoStringaDaValori.STRINGA_NULL_PER_UPDATE)
                {
                    bNull = true;
                }

                foreach (KeyValuePair<string, string> campoValore in elementoDiLavoro.ListCampiValore)
                {
                    if (bConsideraCodiceDittaEAzienda == true || (!campoValore.Key.Equals("codditt") && !campoValore.Key.Equals("AziendaBusiness")) || (bPerGestionale == false && campoValore.Key.Equals("AziendaBusiness")))
                    {
                        if (nomiCampiChiaveBus == string.Empty)
                        {
                            nomiCampiChiaveBus = campoValore.Key;
                        }
                        else
                        {
                            nomiCampiChiaveBus = nomiCampiChiaveBus + "," + campoValore.Key;
                        }
                    }
                }

                if (QueryCustom.GetControllaEsistenzaBusSalvataggioDoc(nomiCampiChiaveBus) == null)
                {
                    ClsException.GestException("Non sono stati trovati in business Bus_SavataggioDoc i campi: " + nomiCampiChiaveBus, enumErrorType.ATTENZIONE, "EseguiComponiStringheDaChiaviBus");
                    nomiCampiChiaveBus = string.Empty;
                    return false;
                }

                foreach (KeyValuePair<string, string> campoValore in elementoDiLavoro.ListCampiValore)
                {
                    if (bConsideraCodiceDittaEAzienda == true || !campoValore.Key.Equals("codditt"))
                    {
                        if (bConsideraCodiceDittaEAzienda == true || !campoValore.Key.Equals("AziendaBusiness"))
                        {
                            if (bPerGestionale == true || !campoValore.Key.Equals("AziendaBusiness"))
                            {
                                if (tipo == ClsStrutture.enumTipoStringaDaValori.STRINGA_SQL_INSERT_CAMPI_GESTIONALE)
                                {
                                    if (stringaDaValori != string.Empty)
                                    {
                                        stringaDaValori = stringaDaValori + ",";
                                    }
                                }
                                else if (tipo == ClsStrutture.enumTipoStringaDaValori.STRINGA_SQL_SELECT_WHERE_CAMPO)
                                {
                                    if (stringaDaValori == string.Empty)
                                    {
                                        if (usaPrefissoTabella == true)
                                        {
                                            stringaDaValori = prefissoTabella + "." + campoValore.Key + "=";
                                        }
                                        else
                                        {
                                            stringaDaValori = campoValore.Key + "=";
                                        }
                                    }
                                    else
                                    {
                                        if (usaPrefissoTabella == true)
                                        {
                                            stringaDaValori = stringaDaValori + " AND " + prefissoTabella + "." + campoValore.Key + "=";
                                        }
                                        else
                                        {
                                            stringaDaValori = stringaDaValori + " AND " + campoValore.Key + "=";
                                        }
                                    }
                                }
                                else if (tipo == ClsStrutture.enumTipoStringaDaValori.STRINGA_SQL_INSERT_VALORI_SENZA_ID || tipo == ClsStrutture.enumTipoStringaDaValori.STRINGA_NULL_PER_UPDATE)
                                {
                                    if (stringaDaValori == string.Empty)
                                    {
                                        if (usaPrefissoTabella == true)
                                        {
                                            stringaDaValori = prefissoTabella + "." + campoValore.Key + "=";
                                        }
                                        else
                                        {
                                            stringaDaValori = campoValore.Key + "=";
                                        }
                                    }
                                    else
                                    {
                                        if (usaPrefissoTabella == true)
                                        {
                                            stringaDaValori = stringaDaValori + "," + prefissoTabella + "." + campoValore.Key + "=";
                                        }
                                        else
                                        {
                                            stringaDaValori = stringaDaValori + "," + campoValore.Key + "=";
                                        }
                                    }
                                }

                                if (bNull == true)
                                {
                                    if (campoValore.Key.Equals("codditt") || campoValore.Key.Equals("AziendaBusiness"))
                                    {
                                        stringaDaValori = stringaDaValori + "''";
                                    }
                                    else
                                    {
                                        stringaDaValori = stringaDaValori + "NULL";
                                    }
                                }
                                else
                                {
                                    valore = campoValore.Value;
                                    stringaDaValori = stringaDaValori + valore;
                                }
                            }
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di composizione stringa sql da valori chiave gestionale: " + ex.ToString(), enumErrorType.ATTENZIONE, "EseguiComponiStringheDaChiaviBus");
                nomiCampiChiaveBus = string.Empty;
                return false;
            }
        }

        /// <summary>
        /// Routine di trova elemento principale (quello che verrà utilizzato per le associazioni dei campi chiave) all'interno dell'array dei campi chiave disponibili per la query, rende il Tr SQL di ricerca valore
        /// </summary>
        /// <param name="datiDaBusiness">array dei campi e dei valori chiave dell'archivio col quale effettuare l'associazione</param>
        /// <param name="elementoPrincipale">out, classe dell'elemento principale del clsInfoSalvataggio</param>
        /// <returns>true o false in base all'esito dell'elaborazione</returns>
        public bool TrovaElementoPrincipale(List<ClsInfoSalvataggio> datiDaBusiness, out ClsInfoSalvataggio elementoPrincipale)
        {
            try
            {
                //settaggio elemento principale   
                bool bPrincipale = false;

                foreach (ClsInfoSalvataggio elemento in datiDaBusiness)
                {
                    if (elemento.bPrincipale)
                    {
                        elementoPrincipale = elemento;
                        bPrincipale = true;
                        return true;
                    }
                }
                if (!bPrincipale)
                {
                    ClsException.GestException("Non è stato specificato un elemento pricipale nell'array dei campi gestionale di relazione con " + ClsFramework.TitoloProgramma, enumErrorType.ATTENZIONE, "TrovaElementoPrincipale");
                    elementoPrincipale = null;
                    return false;
                }
                else { elementoPrincipale = null; }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException("Si è verificata la seguente eccezione nella routine di ricerca elemento principale:" + ex.ToString(), enumErrorType.ATTENZIONE, "TrovaElementoPrincipale");
                elementoPrincipale = null;
                return false;
            }
        }

    }
}

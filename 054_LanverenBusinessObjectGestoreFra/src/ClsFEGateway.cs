/*
 * Reads and writes the received electronic invoice tables FE_FEPA_Fatture and FE_FEPA_Lotti, the
 * emitted-invoice console, and the document tables of a category. Check methods report whether an
 * invoice, a batch or a stored file already exists. Write methods insert invoice or batch rows
 * inside a TnetSql transaction. Leggi methods derive the next protocol number, the highest
 * provider document id and a new negative SdI id from the rows already stored. Every method
 * catches its exceptions, returns false and puts the exception text in err, so callers must test
 * the boolean and the out flags together. SQL text is built by concatenation, with SqlStr applied
 * to the string values placed inside quotes.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using ZalvoLia;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    #region class ClsFEGateway

    /// <summary>
    /// Stateless gateway: every public member is static, and the instance constructor only passes
    /// the caller to Cls_Base.
    /// </summary>
    public class ClsFEGateway : Cls_Base
    {
        /// <summary>
        /// Nome della classe
        /// </summary>
        private const string NomeClasse = "ClsFEGateway";


        #region costruttore

        /// <summary>
        /// Inizializza una nuova istanza della classe ClsFEGateway
        /// </summary>
        /// <param name="senderPerGestore">oggetto chiamante</param>
        public ClsFEGateway(object senderPerGestore) : base(senderPerGestore)
        { }

        #endregion

        /// <summary>
        /// Raddoppia gli apici di un valore da inserire in un letterale SQL
        /// </summary>
        private static string SqlStr(string value)
        {
            // Doubles each single quote so the value can sit inside a '...' SQL literal; for
            // example O'Neil becomes O''Neil. A null input returns null, which C# concatenation
            // turns into an empty literal ''.
            return value == null ? null : value.Replace("'", "''");
        }


        /// <summary>
        /// Scrittura nelle tabelle di FE_FEPA_Fatture
        /// </summary>        
        public static bool ScriviFatturaElettrImportata(string dittabf, string nomeFattura, string nomeLottoRif, string idSdi,
                                                        string numFatt_perLotto, int annoFatt_perLotto, int posizFatt_perLotto, string codFisc, string partIva, string ragSoc, string nome, string cognome,
                                                        int contoBus, string tipoDoc, string tipoDocBus, string numDoc, int numDocBus, string serieBus, DateTime dataDoc,
                                                        string numPar, int numParBus, string serieParBus, DateTime dataPar,
                                                        decimal totale, DateTime dataScarico, string stato, string flagAccettatoDaSdi,
                                                        string fileName, string versioneTracciato, string note, string idProvider, string idDocProvider, int annoProtocollo, int progrProtocollo, DatiNotificheSdi notifica, out string err)
        {
            // Cleared first so that a true return always comes with a null err.
            err = null;
            // Holds the single insert command, so the write runs through ExecuteTransaction like
            // the batch writer below.
            TnetSqlCommandCollection commandColl = new TnetSqlCommandCollection();
            FE_FEPA_Fatture fatture = new FE_FEPA_Fatture();
            try
            {
                fatture.ie_nome_fattura = nomeFattura;
                fatture.ie_lotto_numFatt = numFatt_perLotto;
                // Convert.ToInt16 throws OverflowException outside -32768..32767; the catch below
                // turns that into a false return with the exception text in err.
                fatture.ie_lotto_annoFatt = Convert.ToInt16(annoFatt_perLotto);
                fatture.ie_lotto_posizFatt = Convert.ToInt16(posizFatt_perLotto);

                fatture.dittabf = dittabf;
                fatture.ie_id_sdi = idSdi;
                fatture.ie_codfisc = codFisc;
                fatture.ie_piva = partIva;
                fatture.ie_ragSoc = ragSoc;
                fatture.ie_nome = nome;
                fatture.ie_cognome = cognome;

                fatture.ie_contoBus = null;
                fatture.ie_tipoDoc = tipoDoc;
                fatture.ie_numDoc = numDoc;
                fatture.ie_tipoDocBus = null;
                fatture.ie_numDocBus = null;
                fatture.ie_serieBus = null;
                fatture.ie_dataDoc = dataDoc;

                fatture.ie_numPar = numPar;
                fatture.ie_numParBus = null;
                fatture.ie_serieParBus = null;
                fatture.ie_dataPar = dataPar;

                fatture.ie_totale = totale;
                fatture.ie_dataScarico = dataScarico;
                fatture.ie_stato = stato;
                fatture.ie_accettatoDaSdi = flagAccettatoDaSdi;
                fatture.ie_file_name = fileName;
                fatture.ie_versTracciato = versioneTracciato;
                fatture.ie_note = note;
                fatture.ie_id_provider = idProvider;
                fatture.ie_id_doc_provider = idDocProvider;
                fatture.ie_anno_protocollo = annoProtocollo;
                fatture.ie_progr_protocollo = progrProtocollo;
                fatture.ie_nome_lotto_rif = nomeLottoRif;

                // The insert command is built from the entity's current field values, so every
                // assignment above must come before this call.
                commandColl.AddCommand(fatture.GetInsertCommand());

                // Runs the collected commands in one transaction; any SQL failure surfaces as an
                // exception and is handled by the catch.
                TnetSql.ExecuteTransaction(commandColl);
                return true;
            }
            catch (Exception ex)
            {
                // ex.ToString() gives the type, message and stack trace, not just the message.
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Verifica se la fattura magari inviata dall'utente (Provider = doc) è gia stata importata dai provider
        /// </summary>
        /// <param name="dittabf"></param>
        /// <param name="nomeFattura"></param>
        /// <param name="bImportata"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public static bool VerificaGiaImportataProvider(string dittabf, string nomeFattura, out bool bImportata, out string err)
        {
            err = null;
            bImportata = false;
            DataTable dtb = null;
            try
            {
                if (!bImportata) //ricerca nella tabella delle fatture
                {
                    // The COLLATE clause makes the name comparison case-sensitive, so "IT01_A"
                    // does not match a stored "it01_a".
                    dtb = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Fatture] WHERE dittabf = '" + SqlStr(dittabf) + "' AND ie_nome_fattura = '" + SqlStr(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    if (dtb != null && dtb.Rows.Count > 0)
                    {
                        bImportata = true;
                        err = "La fattura " + nomeFattura + " risulta già importata";
                    }
                }

                if (!bImportata) //ricerca nella tabella dei lotti
                {
                    // Batches are looked up by file name only, using the same case-sensitive
                    // collation.
                    dtb = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Lotti] WHERE lo_nome_fattura = '" + SqlStr(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    if (dtb != null && dtb.Rows.Count > 0)
                    {
                        bImportata = true;
                        err = "La fattura è un lotto " + nomeFattura + " e risulta già importata";
                    }
                }

                // A true return only means that the queries ran. bImportata carries the answer,
                // and err holds the duplicate message even on success.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Verifica se la fattura è gia stata scaricata
        /// </summary>
        public static bool VerificaGiaImportata(string dittabf, string nomeFattura, string idSdi, out bool bImportata, out string err)
        {
            err = null;
            bImportata = false;
            try
            {
                FE_FEPA_Fatture_Query fatture = new FE_FEPA_Fatture_Query();
                // Both the file name and the SdI id must match the same row for the invoice to
                // count as already downloaded.
                fatture.AddWhereUguale(FE_FEPA_Fatture.oie_nome_fattura, nomeFattura);
                fatture.AddWhereUguale("ie_id_sdi", idSdi);
                if (fatture.GetCollection().Count > 0)
                {
                    bImportata = true;
                    err = "La fattura " + nomeFattura + " risulta già importata";
                    // A duplicate returns false with bImportata set. An exception also returns
                    // false, but with bImportata false and err holding the exception text, which
                    // is how callers tell the two cases apart.
                    return false;
                }

                FE_FEPA_Lotti_Query lotti = new FE_FEPA_Lotti_Query();
                lotti.AddWhereUguale(FE_FEPA_Lotti.olo_nome_fattura, nomeFattura);
                lotti.AddWhereUguale(FE_FEPA_Lotti.olo_idSdi, idSdi);
                if (lotti.GetCollection().Count > 0)
                {
                    bImportata = true;
                    err = "La fattura è un lotto " + nomeFattura + " e risulta già importata";
                    return false;
                }

                // True is returned only when neither the invoice table nor the batch table holds
                // the name/SdI pair.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        public static bool VerificaEsistenzaInBf(string dittabf, string ie_file_name, int codCateg, bool isEliminaDopoVerifica, out bool isEsistente, out string err)
        {
            err = null;
            isEsistente = false;
            DataTable dtb = null;
            try
            {
                string nomeCateg = null;
                int idCampo = 0;

                // QUOTENAME wraps 'P_' plus the category description in brackets, so the result
                // can be used directly as the table name in the next query. codCateg is an int, so
                // it needs no quoting.
                dtb = TnetSql.ExecuteReader("SELECT QUOTENAME('P_' + Descrizione) AS NomeCategoria FROM TestataProspettiva WHERE Codice=" + codCateg.ToString());
                // If no category has this code, isEsistente stays false and the method still
                // returns true.
                if (dtb != null && dtb.Rows.Count > 0)
                {
                    nomeCateg = dtb.Rows[0]["NomeCategoria"].ToString();
                    dtb = TnetSql.ExecuteReader("SELECT T1.NomeFileOriginale, T1.IdCampo" +
                                                "  FROM " + nomeCateg + " T1" +
                                                "  WHERE T1.NomeFileOriginale = '" + SqlStr(ie_file_name) + "' COLLATE SQL_Latin1_General_CP1_CS_AS" +
                                                "     AND T1.CodiceDitta = '" + SqlStr(dittabf) + "'");

                    // Exactly one row is required. Zero matches, or several files with the same
                    // name for the company, leave isEsistente false.
                    if (dtb != null && dtb.Rows.Count == 1)
                    {
                        idCampo = Convert.ToInt32(dtb.Rows[0]["IdCampo"]);
                        isEsistente = true;

                        // Deletion needs the caller's flag and non-zero category and record ids.
                        // Otherwise the check is read-only.
                        if (isEliminaDopoVerifica && codCateg != 0 && idCampo != 0)
                        {
                            // The document is loaded by category and record id, deleted, and then
                            // disposed by the using block.
                            using (var objDocElimina = ClsDocumento.GetDocumentoById(codCateg, idCampo))
                            {
                                objDocElimina.CancellaDocumento();
                            }
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        public static bool VerificaEsistenzaFattElettrEmessa(string dittabf, string nomeFattura,
                                                             out int idConsolle, out bool importata, out bool inviata, out string err)
        {
            err = null;
            idConsolle = 0;
            importata = false;
            inviata = false;
            try
            {
                // Only the first console row returned for this file name and company is examined.
                ClsFE_Consolle_Collection coll = ClsFE_Consolle.GetByNomeFile(nomeFattura, dittabf);
                if (coll != null && coll.Count > 0)
                {
                    idConsolle = Convert.ToInt32(coll[0].ID_Record);
                    err = "La fattura risulta già importata nella Consolle di Business File";
                    importata = true;
                    // The invoice counts as sent to the provider when either the SdI state or the
                    // DocEasy state has been written.
                    if (coll[0].StatoSDI != null || coll[0].StatoDocEasy != null)
                    {
                        err = "La fattura risulta già importata nella Consolle di Business File e inviata al provider";
                        inviata = true;
                    }
                }

                // Returns true even when the invoice is found. The out flags carry the result, and
                // err holds the descriptive message.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Scrittura nella tabella di FE_FEPA_Lotti
        /// </summary>
        public static bool ScriviLottoImportato(string nomeFattura, string idSdi, byte[] streamFatturaFirmata, string fileName, string idProvider, string idDocProvider, string versioneTracciato, out string err)
        {
            err = null;
            TnetSqlCommandCollection commandColl = new TnetSqlCommandCollection();
            try
            {
                FE_FEPA_Lotti lotti = new FE_FEPA_Lotti();

                lotti.lo_nome_fattura = nomeFattura;
                lotti.lo_idSdi = idSdi;
                lotti.lo_versTracciato = versioneTracciato;
                lotti.lo_file_name = fileName;
                lotti.lo_id_provider = idProvider;
                lotti.lo_id_doc_provider = idDocProvider;

                // The insert goes first because the following UPDATE finds the new row by name and
                // SdI id. Both run in one transaction, so a failure in either leaves no batch row.
                commandColl.AddCommand(lotti.GetInsertCommand());

                SqlCommand sqlCommand = new SqlCommand("UPDATE FE_FEPA_Lotti SET lo_fatt_firm = @lo_fatt_firm " +
                                                       "  WHERE lo_nome_fattura = @lo_nome_fattura " +
                                                       "   AND lo_idSdi = @lo_idSdi");
                // The signed file is sent as a VarBinary parameter rather than in the SQL text.
                sqlCommand.Parameters.Add("@lo_fatt_firm", SqlDbType.VarBinary).Value = streamFatturaFirmata;
                sqlCommand.Parameters.Add("@lo_nome_fattura", SqlDbType.VarChar).Value = nomeFattura;
                sqlCommand.Parameters.Add("@lo_idSdi", SqlDbType.VarChar).Value = idSdi;

                commandColl.AddCommand(sqlCommand);

                TnetSql.ExecuteTransaction(commandColl);

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Legge prossimo ID_DOC_PROVIDER
        /// </summary>        
        /// <param name="dittabf">ditta Business File</param>
        /// <param name="idProvider">sistemaEmittente, identificativo del provider</param>
        /// <param name="idDocProvider">identificativo del documento del provider</param>
        /// <param name="err">errore</param>
        /// <returns>true: l'operazione è andata a buon fine; false: altrimenti</returns>
        public static bool LeggiNuovoIdDocProvider(string dittabf, string idProvider, out int idDocProvider, out string err)
        {
            idDocProvider = 0;
            err = null;
            DataTable dtb = null;
            try
            {
                // Gives the highest numeric provider document id for the company and provider,
                // with null ids counted as 0. A stored value that cannot be cast to int makes the
                // query fail, and the catch handles it.
                dtb = TnetSql.ExecuteReader("SELECT max(isnull(cast(ie_id_doc_provider as int),0)) as IdDocProvider" +
                                            " FROM [dbo].[FE_FEPA_Fatture]" +
                                            " WHERE dittabf = '" + SqlStr(dittabf) + "'" +
                                            " AND ie_id_provider = '" + SqlStr(idProvider) + "'");
                // With no matching rows MAX yields NULL, read back as DBNull, so idDocProvider
                // stays 0 and the method still returns true.
                if (dtb != null && dtb.Rows.Count > 0 && dtb.Rows[0]["IdDocProvider"] != DBNull.Value)
                {
                    idDocProvider = Convert.ToInt32(dtb.Rows[0]["IdDocProvider"]);
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>        
        /// Legge le fatture scartate e mette i dati di protocollo + p.iva nelle variabili di output
        /// </summary>
        public static bool LeggiFattureScartate(string dittabf, string nomeFattura,
                                                out string idSdi, out int annoProtocollo, out int progrProtocollo, out string piva, out DateTime dataRicezioneFattura,
                                                out string err)
        {
            err = null;
            idSdi = "";
            annoProtocollo = 0;
            progrProtocollo = 0;
            piva = null;
            dataRicezioneFattura = new DateTime();
            try
            {
                FE_FEPA_Fatture_Query query = new FE_FEPA_Fatture_Query();
                query.AddWhereUguale(FE_FEPA_Fatture.odittabf, dittabf);
                query.AddWhereUguale(FE_FEPA_Fatture.oie_nome_fattura, nomeFattura);
                FE_FEPA_Fatture_Collection coll = query.GetCollection();
                // When no row matches, execution falls out of the try and returns false with err
                // still null, unlike the exception path.
                if (coll.Count > 0)
                {
                    // Only the first match is read if several rows share the company and file
                    // name.
                    FE_FEPA_Fatture item = coll[0];
                    if (item != null)
                    {
                        idSdi = Convert.ToString(item.ie_id_sdi);
                        annoProtocollo = item.NN_ie_anno_protocollo;
                        progrProtocollo = item.NN_ie_progr_protocollo;
                        piva = item.ie_piva;
                        dataRicezioneFattura = item.NN_ie_dataScarico;
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Legge lo stato PA di una fattura per il provider DocEasy
        /// </summary>
        public static bool LeggiStatoDocEasy(string dittabf, string nomeFattura, out string statoDocEasy, out string ultimoMessaggioDocEasy, out string err)
        {
            err = null;
            statoDocEasy = null;
            ultimoMessaggioDocEasy = null;
            try
            {
                ClsFE_Consolle_Collection coll = ClsFE_Consolle.GetByNomeFile(nomeFattura, dittabf);
                // A missing console row gives false with a null err. Only an exception fills err.
                if (coll != null)
                {
                    if (coll.Count > 0)
                    {
                        statoDocEasy = coll[0].StatoDocEasy;
                        ultimoMessaggioDocEasy = coll[0].UltimoMessaggioDocEasy;
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// estrazione delle righe delle fatture non ancora completate
        /// </summary>
        public static bool LeggiFattElettEmesseAggiornareConsolle(string dittabf, bool isPubbAmm, bool elaboraTuttiStati, out List<ClsFE_Consolle> fE_Consolle, out string err)
        {
            err = null;
            fE_Consolle = new List<ClsFE_Consolle>();
            try
            {
                ClsFE_Consolle_Collection collFatture = new ClsFE_Consolle_Collection();

                // The flag chooses between reloading every state and the narrower load filtered by
                // public administration.
                if (elaboraTuttiStati)
                {
                    collFatture = ClsFE_Consolle.LeggiTutteFattureConsolleAggiornareStato(dittabf);
                }
                else
                {
                    collFatture = ClsFE_Consolle.LeggiFattureConsolleAggiornareStato(dittabf, isPubbAmm);
                }


                foreach (ClsFE_Consolle item in collFatture)
                {
                    // Only the record id and original file name are copied into fresh objects; no
                    // other console field is carried to the caller.
                    fE_Consolle.Add(new ClsFE_Consolle() { ID_Record = item.ID_Record, NomeFileOriginale = item.NomeFileOriginale });
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>        
        /// Legge prossimo protocollo
        /// </summary>        
        /// <param name="dittabf">ditta Business File</param>
        /// <param name="anno">anno protocollo</param>
        /// <param name="protocollo">nuovo protocollo</param>
        /// <param name="err">errore</param>
        /// <returns>true: l'operazione è andata a buon fine; false: altrimenti</returns>
        public static bool LeggiNuovoProtocollo(string dittabf, int anno, out int protocollo, out string err)
        {
            err = null;
            protocollo = 0;
            DataTable dtb = null;
            try
            {
                // For the requested year it returns the highest protocol number plus one, skipping
                // rows whose year or number is null or 0. For example, a stored maximum of 41
                // yields 42.
                dtb = TnetSql.ExecuteReader("SELECT ie_anno_protocollo, max(ie_progr_protocollo) + 1 AS ie_progr_protocollo" +
                                                " FROM FE_FEPA_Fatture WHERE" +
                                                "  \tisnull(ie_anno_protocollo,0) <> 0 AND isnull(ie_progr_protocollo,0) <> 0 " +
                                                "\tAND dittabf = '" + SqlStr(dittabf) + "'" +
                                                "\tAND ie_anno_protocollo = " + anno.ToString() + "GROUP BY ie_anno_protocollo ");
                if (dtb != null && dtb.Rows.Count > 0)
                {
                    // The first row is used; the query filters on a single year, so that row is
                    // the group for this year.
                    protocollo = Convert.ToInt32(dtb.Rows[0]["ie_progr_protocollo"]);
                }
                else
                {
                    // An empty result means no numbered invoice exists yet for this year.
                    protocollo = 1; // se non trova nessuna fattura gia protocollata, il protocollo deve partire da 1
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>        
        /// Legge prossimo ID_SDI
        /// </summary>        
        /// <param name="dittabf">ditta Business File</param>
        /// <param name="idSdi">Identificativo Sdi</param>
        /// <param name="err">errore</param>
        /// <returns>true: l'operazione è andata a buon fine; false: altrimenti</returns>
        public static bool LeggiNuovoIdSdi(string dittabf, out string idSdi, out string err)
        {
            idSdi = "";
            err = null;
            DataTable dtb = null;
            try
            {
                // Placeholder SdI ids are negative and shared between invoices and batches. The
                // new id is one below the lowest one in use: with -1 and -5 stored it gives -6,
                // and with none stored it gives -1. Non-numeric ids make the cast fail and the
                // catch handles it.
                dtb = TnetSql.ExecuteReader("SELECT CASE " +
                                                "\t\tWHEN COUNT(T.id_sdi) = 0 " +
                                                "\t\t\tTHEN - 1 " +
                                                "\t\tELSE (min(cast(T.id_sdi as bigint)) - 1) " +
                                                "\t\tEND AS id_sdi " +
                                                "FROM ( " +
                                                "\tSELECT cast(ie_id_sdi as bigint) AS id_sdi " +
                                                "\t    FROM FE_FEPA_Fatture " +
                                                "\t    WHERE cast(ie_id_sdi as bigint) < 0 " +
                                                "\tUNION ALL " +
                                                "\t    SELECT cast(lo_idSdi as bigint) AS id_sdi " +
                                                "\t    FROM FE_FEPA_Lotti " +
                                                "\t    WHERE cast(lo_idSdi as bigint) < 0 " +
                                                ") T ");
                // An aggregate query with no GROUP BY returns exactly one row, so this branch runs
                // whenever the query succeeds.
                if (dtb.Rows.Count > 0)
                {
                    idSdi = Convert.ToString(dtb.Rows[0]["id_sdi"]);
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Elimina  da consolle fatture emesse
        /// </summary>
        /// <param name="idConsolle">idCampo in [P_226. SdI - Fatture Elettroniche Attive]</param>
        /// <param name="err">eventuale errore restituito</param>
        /// <returns>TRUE se l’operazione è andata a buon fine, FALSE altrimenti.</returns>
        public static bool EliminaFattElettrEmessaConsolle(int idConsolle, ref string err)
        {
            try
            {
                ClsFE_Consolle fatture = new ClsFE_Consolle();
                // The record is looked up by its console primary key, the record id of the
                // document.
                fatture = fatture.GetByPk(idConsolle);
                if (fatture != null)
                {
                    // When no record is found, the method returns false and leaves err exactly as
                    // the caller passed it.
                    if (fatture.ID_Record != null)
                    {
                        string msgErr = null;
                        if (fatture.Delete(false, false, ref msgErr))
                        {
                            // err is a ref parameter, so messages are appended to the caller's
                            // text; the leading space separates them.
                            err = err + " La fattura è stata cancellata dalla Consolle di Business File";
                            return true;
                        }
                        else
                        {
                            err = err + " Errore nella cancellazione della fattura dalla Consolle di Business File: " + msgErr;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                err = err + ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Elimina lotto da tabelle import delle fatture ricevute
        /// </summary>        
        /// <param name="nomeFattura">NomeFattura</param>        
        /// <param name="err">eventuale errore restituito</param>
        /// <param name="isTrovata">true se la fattura è stata trovata</param>
        /// <param name="ie_file_name">[FE_FEPA_Fatture].[ie_file_name] o [FE_FEPA_Lotti].lo_file_name</param>
        /// <returns>TRUE se l’operazione è andata a buon fine, FALSE altrimenti.</returns>
        public static bool EliminaFattElettrRicevuta(string nomeFattura, out string ie_file_name, out bool isTrovata, out string err)
        {
            err = null;
            isTrovata = false;
            DataTable dtb = null;
            string nomeLottoRif = null;
            ie_file_name = null;
            try
            {
                // toglie l'estensione
                if (nomeFattura.IndexOf(".") > 0)
                {
                    // The cut is at the first dot, so "IT01_A.xml.p7m" becomes "IT01_A". A name
                    // that starts with a dot is left whole because IndexOf returns 0. A null name
                    // throws, which is caught and returns false.
                    nomeFattura = nomeFattura.Substring(0, nomeFattura.IndexOf("."));
                }
                dtb = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Fatture] WHERE ie_nome_fattura = '" + SqlStr(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                if (dtb != null && dtb.Rows.Count > 0)
                {
                    // The first matching row decides whether the invoice belongs to a batch and
                    // which file name is returned.
                    nomeLottoRif = dtb.Rows[0]["ie_nome_lotto_rif"].ToString();
                    ie_file_name = dtb.Rows[0]["ie_file_name"].ToString();
                    if (string.IsNullOrEmpty(nomeLottoRif))
                    {
                        // A standalone invoice is deleted by its own name.
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Fatture] WHERE ie_nome_fattura = '" + SqlStr(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    }
                    else
                    {
                        // For an invoice from a batch, every invoice row referencing that batch is
                        // removed, then the batch row. These are separate statements, not one
                        // transaction.
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Fatture] WHERE ie_nome_lotto_rif = '" + SqlStr(nomeLottoRif) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Lotti] WHERE lo_nome_fattura = '" + SqlStr(nomeLottoRif) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    }
                    isTrovata = true;
                }
                // Returns true whether or not a row was found; isTrovata tells which.
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Estrae le fatture importate dal provider DOC a partire dalla data di ricezione
        /// </summary>        
        /// <param name="dittabf">ditta Business File</param>        
        /// <param name="dataRicezione">data di scarico minima</param>        
        /// <param name="fe_fepa_collection">fatture estratte</param>        
        /// <param name="err">eventuale errore restituito</param>
        /// <returns>TRUE se l’operazione è andata a buon fine, FALSE altrimenti.</returns>
        public static bool SincronizzaFatture_RicevuteXmlConsolle(string dittabf, DateTime dataRicezione, out ClsFE_FEPA_Fatture_Collection fe_fepa_collection, out string err)
        {
            fe_fepa_collection = new ClsFE_FEPA_Fatture_Collection();
            err = null;
            try
            {
                #region "Estrazione delle fatture emesseda tabelle import"
                //fatture
                FE_FEPA_Fatture_Query query_FE_FEPA_Fatture = new FE_FEPA_Fatture_Query();
                // Keeps rows downloaded on or after dataRicezione, coming from provider "DOC" and
                // belonging to the company.
                query_FE_FEPA_Fatture.AddWhereMaggioreUgualeData(FE_FEPA_Fatture.oie_dataScarico, dataRicezione);
                query_FE_FEPA_Fatture.AddWhereUguale(FE_FEPA_Fatture.oie_id_provider, "DOC");
                query_FE_FEPA_Fatture.AddWhereUguale(FE_FEPA_Fatture.odittabf, dittabf);
                FE_FEPA_Fatture_Collection collFatture = query_FE_FEPA_Fatture.GetCollection();
                #endregion
                for (int i = 0; i < collFatture.Count; i++)
                {
                    using (ClsFE_FEPA_Fatture fattura = new ClsFE_FEPA_Fatture())
                    {
                        // Only the fields copied here reach the returned collection; the rest of
                        // each row is left out.
                        fattura.ie_nome_fattura = collFatture[i].ie_nome_fattura;
                        fattura.ie_lotto_posizFatt = collFatture[i].ie_lotto_posizFatt;
                        fattura.ie_file_name = collFatture[i].ie_file_name;
                        fattura.ie_dataScarico = collFatture[i].ie_dataScarico;
                        fattura.ie_piva = collFatture[i].ie_piva;
                        fattura.ie_codfisc = collFatture[i].ie_codfisc;
                        fattura.ie_anno_protocollo = collFatture[i].ie_anno_protocollo;
                        fattura.ie_progr_protocollo = collFatture[i].ie_progr_protocollo;
                        fe_fepa_collection.Add(fattura);
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = err + ex.ToString();
            }
            return false;
        }
    }
    #endregion

    #region class ClsFEGateway_Collection


    /// <summary>
    /// Rappresenta una collezione di informazioni <see cref="ClsFEGateway"/>.
    /// </summary>
    [Serializable()]
    public class ClsFEGateway_Collection : List<ClsFEGateway>
    {

        #region
        /// <summary>
        /// Total row count kept for paging; the collection itself only stores and returns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Inizializza una nuova istanza della classe
        /// ClsFEGateway_Collection.
        /// </summary>
        public ClsFEGateway_Collection()
        { }



        /// <summary>
        /// TotaleRighePerPaginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion
}

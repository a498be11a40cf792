/*
 * Runs the checks needed before documents chosen in a console collection are sent, either to
 * DocEasy or to the electronic invoicing provider. Each check first confirms that the user is
 * enabled for the DocEasy module. It then builds the list of selected documents that may be sent.
 * Finally it requires the selection to be homogeneous: all selected items must share one company
 * code and, when asked, one status. Failures come back as false plus an error text, which is shown
 * only when the caller asks for it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class FE_Utility
    {

        /// <summary>
        /// Overload that runs the DocEasy pre-send check with bInvioConservazione false, so only
        /// items in status ARC are collected.
        /// </summary>
        public static bool ChekPreInvioDocEasy(ClsFE_Consolle_Collection collConsolle, bool bViewMessage, bool bchekStato, ref string codiceDitt, ref List<DocumentoFE> listaFe, ref string MsgError, bool bOperazioneInvio)
        {
            bool bInvioConservazione = false;
            return ChekPreInvioDocEasy(collConsolle, bViewMessage, bchekStato, ref codiceDitt, ref listaFe, ref MsgError, bOperazioneInvio, bInvioConservazione);
        }

        /// <summary>
        /// Runs three checks in order and stops at the first failure: module permission, then a
        /// non-empty list of sendable documents, then a homogeneous selection. listaFe is
        /// overwritten by the second step even if the third step then fails. When the selection is
        /// not homogeneous the method returns false without setting MsgError or showing any
        /// message.
        /// </summary>
        public static bool ChekPreInvioDocEasy(ClsFE_Consolle_Collection collConsolle, bool bViewMessage, bool bchekStato, ref string codiceDitt, ref List<DocumentoFE> listaFe, ref string MsgError, bool bOperazioneInvio, bool bInvioConservazione)
        {            
            //controllo se l'utente è abilitato al modulo fatturazione elettronica
            ClsSecurity objsec = new ClsSecurity();
            // On failure MsgError gets E_2484 with the module name, and the message is shown only
            // when bViewMessage is true.
            if (!objsec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.E_DocEASY))
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.E_2484, objsec.GetNomeModuloFromId(ClsStrutture.enumModuli.E_DocEASY));
                if (bViewMessage)
                    ClsException.GestException(MsgError, enumErrorType.ERRORE);
                return false;
            }

            listaFe = GetListaDocForDocEasy(collConsolle, bOperazioneInvio, bInvioConservazione);
            if (listaFe.Count <= 0)
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.E_1971);
                if (bViewMessage)
                    ClsException.GestException(MsgError, enumErrorType.ERRORE);
                return false;
            }
            if (!CheckSelezioneOmogenea(collConsolle, bchekStato, ref codiceDitt))
                return false;
            return true;
        }
        
        /// <summary>
        /// Same sequence as ChekPreInvioDocEasy, but the list comes from GetListaDocForProvider.
        /// That method takes only ARC items and makes no DocEasy identifier lookups. An empty list
        /// reports E_1645 instead of E_1971.
        /// </summary>
        public static bool ChekPreInvioFE(ClsFE_Consolle_Collection collConsolle, bool bViewMessage, bool bchekStato, ref string codiceDitt, ref List<DocumentoFE> listaFe, ref string MsgError)
        {

            //controllo se l'utente è abilitato al modulo fatturazione elettronica
            ClsSecurity objsec = new ClsSecurity();
            if (!objsec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.E_DocEASY))
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.E_2484, objsec.GetNomeModuloFromId(ClsStrutture.enumModuli.E_DocEASY));
                if (bViewMessage)
                    ClsException.GestException(MsgError, enumErrorType.ERRORE);
                return false;
            }

            listaFe = GetListaDocForProvider(collConsolle);
            if (listaFe.Count <= 0)
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.E_1645);
                if (bViewMessage)
                    ClsException.GestException(MsgError, enumErrorType.ERRORE);
                return false;
            }
            if (!CheckSelezioneOmogenea(collConsolle, bchekStato, ref codiceDitt))
                return false;
            return true;
        }

        /// <summary>
        /// Looks only at selected items and requires that they share one company code and, when
        /// bchekStato is true, one status. Both are compared after Trim and ToUpper. codiceDitta is
        /// reset to empty first, and on success it holds the shared code in upper case.
        /// </summary>
        public static bool CheckSelezioneOmogenea(ClsFE_Consolle_Collection collConsolle, bool bchekStato, ref string codiceDitta)
        {
            string statoCod = "";
            codiceDitta = "";
            foreach (ClsFE_Consolle item in collConsolle)
            {
                if (item.Selezionato)
                {
                    if (bchekStato)
                    {
                        // An empty statoCod means nothing has been recorded yet, so a blank status
                        // does not fix the value. For statuses "" then "arc", the first leaves
                        // statoCod empty and the second sets it to ARC, with no mismatch.
                        if (statoCod == "")
                            statoCod = (item.StatoCodice ?? "").Trim().ToUpper();
                        else
                        {
                            if (statoCod != (item.StatoCodice ?? "").Trim().ToUpper())
                            {                                
                                return false;
                            }
                        }
                    }
                    // The company code follows the same rule. On a mismatch the method returns
                    // false at once, and codiceDitta keeps the first code found.
                    if (codiceDitta == "")
                        codiceDitta = item.CodiceDittaZalveNixormatica.Trim().ToUpper();
                    else
                    {
                        if (codiceDitta != item.CodiceDittaZalveNixormatica.Trim().ToUpper())
                        {                           
                            return false;
                        }
                    }
                }
            }

            // Fails when nothing is selected or when every selected item has a blank company code.
            if (string.IsNullOrEmpty(codiceDitta))
            {                
                return false;
            }
            return true;
        }

        /// <summary>
        /// Builds the documents that can go to DocEasy. An item qualifies when it is selected with
        /// status ARC (or FIR when bInvioConservazione is true) and has both a category code and a
        /// record key. bOperazioneInvio picks which rule on the stored DocEasy identifier applies.
        /// A qualifying item is added only when the user has Write permission on it. Any exception
        /// discards the partial list and returns an empty one.
        /// </summary>
        public static List<DocumentoFE> GetListaDocForDocEasy(ClsFE_Consolle_Collection collConsolle, bool bOperazioneInvio, bool bInvioConservazione)
        {
            List<DocumentoFE> lstDoc = new List<DocumentoFE>();
            List<ClsFiltroGenerico> lstFiltri = null;
            bool bElaborazione = false;
            bool bInvioPossibile = false;
            string error = "";
            try
            {
                foreach (ClsFE_Consolle item in collConsolle)
                {
                    // The filter list is rebuilt for each item so the query reads only the current
                    // record key; reusing it would pile up one IdCampo filter per item.
                    lstFiltri = new List<ClsFiltroGenerico>();
                    bElaborazione = false;
                    bInvioPossibile = false;

                    if (item.Selezionato && item.StatoCodice != null && item.StatoCodice.Trim().ToUpper() == "ARC")
                        bElaborazione = true;
                    if (!bElaborazione && bInvioConservazione)
                    {
                        if (item.Selezionato && item.StatoCodice != null && item.StatoCodice.Trim().ToUpper() == "FIR")
                            bElaborazione = true;
                    }

                    if (bElaborazione)
                    {
                        if (item.CodiceCategoria.HasValue)
                        {
                            if (item.ChiaveRecordCategoria.HasValue)
                            {
                                // With bOperazioneInvio false the document must already exist on
                                // DocEasy. A non-blank StatoDocEasy is accepted without a query;
                                // otherwise the category record must carry a non-blank "ID oggetto
                                // doceasy".
                                if (!bOperazioneInvio)
                                {
                                    //invio doceasy
                                    //se è già stato inviato non è necessario rileggere il campo di stato 
                                    if ((item.StatoDocEasy ?? "").Trim() != "")
                                        bInvioPossibile = true;
                                    else
                                    {
                                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                        filtro.NomeFiltro = "IdCampo";
                                        filtro.Operatore = "=";
                                        filtro.Valore = item.ChiaveRecordCategoria.ToString();
                                        filtro.Tipo = Tipo.GetTipoGenericByLettera("N");
                                        lstFiltri.Add(filtro);

                                        // Reads the category record whose IdCampo equals the
                                        // record key, as a numeric filter joined with AND, under
                                        // the current login.
                                        DataTable dtres = EntityDinamica.GetCategoria(true, item.CodiceCategoria.Value, lstFiltri, string.Empty, string.Empty, " AND ", true,
                                                            ClsFramework.Login, item.CodiceCategoria.Value, out error);
                                        if (dtres != null && dtres.Rows.Count > 0 && dtres.Rows[0]["ID oggetto doceasy"] != DBNull.Value && dtres.Rows[0]["ID oggetto doceasy"].ToString().Trim() != "")
                                        {
                                            bInvioPossibile = true;
                                        }
                                    }
                                
                                }
                                else
                                {
                                    //invio evolve F.E.
                                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                    filtro.NomeFiltro = "IdCampo";
                                    filtro.Operatore = "=";
                                    filtro.Valore = item.ChiaveRecordCategoria.ToString();
                                    filtro.Tipo = Tipo.GetTipoGenericByLettera("N");
                                    lstFiltri.Add(filtro);

                                    DataTable dtres =  EntityDinamica.GetCategoria(true, item.CodiceCategoria.Value, lstFiltri, string.Empty, string.Empty, " AND ", true,
                                                        ClsFramework.Login, item.CodiceCategoria.Value, out error);

                                    // With bOperazioneInvio true the opposite holds: the document
                                    // is sendable only when no DocEasy identifier is stored and
                                    // StatoDocEasy is blank. If the query returns no row,
                                    // StatoDocEasy alone decides.
                                    if (dtres != null && dtres.Rows.Count > 0)
                                    {
                                        if (dtres.Rows[0]["ID oggetto doceasy"] == DBNull.Value || dtres.Rows[0]["ID oggetto doceasy"].ToString().Trim() == "")
                                        {
                                            if ((item.StatoDocEasy ?? "").Trim() == "")
                                                bInvioPossibile = true;
                                        }
                                    }
                                    else
                                    {
                                        if ((item.StatoDocEasy ?? "").Trim() == "")
                                            bInvioPossibile = true;
                                    }
                                }

                                if (bInvioPossibile)
                                {
                                    // The DocumentoFE built here also carries TipoArchiviazione,
                                    // which the provider list leaves out.
                                    if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.Write)
                                        lstDoc.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value,
                                            item.CodiceDittaZalveNixormatica, item.NomeFileOriginale, item.ID_Record.Value,item.TipoArchiviazione));
                                }
                            }
                        }
                    }
                }
                return lstDoc;
            }
            catch (Exception)
            {
                return new List<DocumentoFE>();
            }
        }

        /// <summary>
        /// Collects selected ARC items that have a category code, a record key and Write
        /// permission, with no DocEasy lookups. As in GetListaDocForDocEasy, any exception returns
        /// an empty list.
        /// </summary>
        public static List<DocumentoFE> GetListaDocForProvider(ClsFE_Consolle_Collection collConsolle)
        {
            List<DocumentoFE> lstDoc = new List<DocumentoFE>();
            try
            {
                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (item.Selezionato && item.StatoCodice != null && item.StatoCodice.Trim().ToUpper() == "ARC")
                    {
                        if (item.CodiceCategoria.HasValue)
                        {
                            if (item.ChiaveRecordCategoria.HasValue)
                            {
                                if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.Write)
                                    lstDoc.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value,
                                        item.CodiceDittaZalveNixormatica, item.NomeFileOriginale, item.ID_Record.Value));
                            }
                        }
                    }
                }
                return lstDoc;
            }
            catch (Exception)
            {
                return new List<DocumentoFE>();
            }
        }

    }
}

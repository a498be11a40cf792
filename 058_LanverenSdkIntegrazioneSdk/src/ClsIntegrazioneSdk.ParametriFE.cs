/*
 * Archives electronic invoice files into the document store and gives the SDK the parameters,
 * folders and mailboxes for the invoice plugins. SDKArchiviazioneDifferitaFE checks the file,
 * finds the document-type mapping for the series (falling back to "*"), validates the mapping and
 * categories, may delete an earlier console record, saves the document and then updates the
 * console, moving notifications from the old record to the new one. ScriviFileXml serializes an
 * object to an XML file under the application folder. The public SDK_ methods follow one order:
 * GetDatiBF resolves the BF company, ZalveNix company and BF user, a login check follows, then the
 * data is read by the ZalveNix code. Every method reports failure by returning false, with the
 * message in the ref error string, which is appended to in some places and overwritten in others.
 */
using Lanveren.Sdk.IntegrazioneSdk;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using System.IO;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk
    {
        #region Proprieta e campi privati

        /// <summary>
        /// Returns true only when the document is saved, AggiornaConsolle succeeds and, if
        /// idConsolleOld is positive, the old notifications are moved to the new idConsolle.
        /// bcancellazioneeffettuata can be true even when the result is false, because the old
        /// record is deleted before the save is attempted.
        /// </summary>
        private bool SDKArchiviazioneDifferitaFE(string tipoDocGestionale, Dictionary<string, string> elencoTagValoriAssociazione, ClsBusSalvataggio infoSalvataggio,
               string pathFileDaArchiviare, string DittaBf, string dittaZalveNix, bool bFromXML, int idConsolleOld,
               ref bool bcancellazioneeffettuata, ref int idConsolle, ref string strErrori)
        {
            string serie = infoSalvataggio.Serie;
            try
            {
                // Reset first so the caller reads false on every early return that happens before
                // the old console record is deleted.
                bcancellazioneeffettuata = false;
                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare, false))
                {
                    strErrori += clsErrori.GetErrorDescription(enumErrore.FILE_GENERICO_NON_ESISTE, pathFileDaArchiviare);
                    return false;
                }

                ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(tipoDocGestionale);

                // The exact series wins; with series "A" and no row for it, the row mapped to "*"
                // for the same document type is used, and with neither the causal is reported as
                // not mapped.
                var tipodoc = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, infoSalvataggio.Serie);
                if (tipodoc == null)
                    tipodoc = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");

                if (tipodoc == null)
                {
                    strErrori += clsErrori.GetErrorDescription(enumErrore.FE_CAUSALE_NON_MAPPTATA, tipoDocGestionale, infoSalvataggio.Serie);
                    return false;
                }
                // For XML input, the categories linked to the object in infoSalvataggio must allow
                // archiving in the category mapped for the document type.
                if (bFromXML && !ClsXMLGestLinkOggettiCategorieTesta.chkCategorieArchiviazione(infoSalvataggio.CodiceOggetto, infoSalvataggio.TipoOggetto, tipodoc.CodiceCategoria, ref strErrori))
                    return false;

                ClsDocumento document = new ClsDocumento(null);
                // The checks below run on the object returned by SetBusSalvataggio, not on
                // infoSalvataggio itself.
                var infoBusNew = SetBusSalvataggio(infoSalvataggio);
                document.BusSalvataggio = infoBusNew;

                string msgWarnings = "";    //la mappatura mi ritorna anche il warning
                if (bFromXML)
                {
                    // On failure the mapping warnings become the error text; on success the Serie
                    // and Registro found by the mapping are copied back so later steps use them.
                    if (!document.ControllaMappatura(document.BusSalvataggio, false, out msgWarnings))
                    {
                        strErrori += clsErrori.GetErrorDescription(enumErrore.MAPPATURA_ERRATA, msgWarnings);
                        return false;
                    }
                    infoBusNew.Serie = document.BusSalvataggio.Serie;
                    infoBusNew.Registro = document.BusSalvataggio.Registro;
                    document.BusSalvataggio = infoBusNew;
                }
                else
                {
                    if (!document.ControllaMappatura(document.BusSalvataggio, true, out msgWarnings))
                    {
                        strErrori += clsErrori.GetErrorDescription(enumErrore.MAPPATURA_ERRATA, msgWarnings);
                        return false;
                    }
                    infoBusNew.Serie = document.BusSalvataggio.Serie;
                    infoBusNew.Registro = document.BusSalvataggio.Registro;
                    document.BusSalvataggio = infoBusNew;

                    //---- piccolo controllo su serie, con serie qui finale
                    string serieSplit = "";
                    // Outside the XML path, the categories derived from the saved data must be
                    // non-empty and must include the category mapped for the document type; the
                    // out value also replaces serie.
                    List<int> catArchiv = document.BusSalvataggio.GetCategorieArchiviazione(out serie, out serieSplit, false, false, false);
                    if (catArchiv.Count == 0)
                    {
                        strErrori += clsErrori.GetErrorDescription(enumErrore.CATEGORIA_MANCANTE_COLLEGATA_DOCUMENTO, msgWarnings);
                        return false;
                    }

                    if (!catArchiv.Contains(tipodoc.CodiceCategoria))
                    {
                        strErrori += clsErrori.GetErrorDescription(enumErrore.DOCUMENTO_NO_TROVATO_CATEGORIA, tipodoc.CodiceCategoria.ToString(), msgWarnings);
                        return false;
                    }
                }

                #region Se esiste idConsolleOld lo devo cancellare per poi riinserire il nuovo File/Xml
                // The old record is removed only when it is still modifiable; if it is not,
                // nothing is deleted and the new file is still archived, leaving
                // bcancellazioneeffettuata false.
                if (idConsolleOld > 0)
                {
                    if (idConsolleOld > 0 && ClsFE_Consolle.IsFatturaElettronicaModificabile(idConsolleOld, false, ref strErrori))
                    {
                        ClsFE_Consolle conso = new ClsFE_Consolle();
                        conso = conso.GetByPk(idConsolleOld);
                        if (conso != null)
                        {
                            if (!conso.Delete(true, true, ref strErrori))
                                return false;
                            bcancellazioneeffettuata = true;
                        }
                    }
                }
                #endregion

                // The document that is actually saved is obtained for the mapped category; the
                // earlier ClsDocumento only served the mapping and category checks.
                ClsDocumento doc = ClsDocumento.GetDocumentoById(tipodoc.CodiceCategoria, 0, false, false);
                if (bFromXML)
                    doc.BusSalvataggio = infoBusNew;
                else
                    doc.BusSalvataggio = document.BusSalvataggio;

                doc.BusSalvataggio.FromXml = bFromXML;
                doc.BusSalvataggio.Provenienza = enumTipoProvenienza.Standard;
                doc.BusSalvataggio.ListCampiCategoriaValore = elencoTagValoriAssociazione;
                // The file content, full path and file name are all set on the document before the
                // mapping attributes are applied and the document is saved.
                doc.LoadStreamFromfile(pathFileDaArchiviare);

                doc.PathCompletoFile = pathFileDaArchiviare;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                doc.SetNomeFile(nomeFile);
                doc.MantieniFileOriginale = true;

                string msgErr = string.Empty;
                // Attributes taken from the mapping must be applied before saving; a failure here
                // stops the archiving and returns false.
                if (!doc.AggiornaAtributiDaMappatura(out msgErr))
                {
                    return false;
                }

                // ClsException.TipoMessaggio and its error list are shared state, so the current
                // type is saved, set to Normale and the list cleared before saving; both the
                // success and failure paths clear the list again and restore the saved type.
                ClsStrutture.enumMessaggeType tipo = ClsException.TipoMessaggio;
                ClsException.TipoMessaggio = ClsStrutture.enumMessaggeType.Normale;
                ClsException.AzzeraListaMessaggiErrore();
                if (!doc.SalvaDocumento())
                {
                    var lstMessaggi = ClsException.GetListaMessaggiErrore();
                    if (lstMessaggi != null)
                    {
                        // Each collected error message is appended on its own line.
                        foreach (var errore in lstMessaggi)
                        {
                            strErrori += errore.Descrizione + Environment.NewLine;
                        }
                    }

                    ClsException.AzzeraListaMessaggiErrore();
                    ClsException.TipoMessaggio = tipo;
                    return false;
                }
                ClsException.AzzeraListaMessaggiErrore();
                ClsException.TipoMessaggio = tipo;

                // AggiornaConsolle sets idConsolle for the saved document; with old id 12 and new
                // id 30, the notifications of 12 are then moved to 30, and a failure there turns
                // the whole result false.
                bool risultato = ClsFE_Consolle.AggiornaConsolle(DittaBf, dittaZalveNix, tipodoc, doc, ref idConsolle, ref strErrori);
                if (risultato && idConsolleOld > 0)
                {
                    if (!ClsFE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idConsolleOld, idConsolle, ref strErrori))
                        return false;
                }

                return risultato;
            }
            catch (Exception ex)
            {
                // Unlike the other error paths, this one overwrites strErrori, so messages
                // gathered earlier in the call are replaced by the file path and the exception
                // text.
                strErrori = clsErrori.GetErrorDescription(enumErrore.EXC_ARCHIVIAZ_FILE_FATTURA_ELETTR, pathFileDaArchiviare, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Passes a null final name, so this overload suits INGRESSO and other non-FINALE types;
        /// with FINALE, Path.Combine receives null, throws, and the catch returns false with its
        /// message.
        /// </summary>
        private bool ScriviFileXml(enumTipoXml tipoXml, Type tipoOggetto, object oggetto, ref string pathFile, ref string strErrore)
        {
            return ScriviFileXml(tipoXml, tipoOggetto, oggetto, null, ref pathFile, ref strErrore);
        }

        private bool ScriviFileXml(enumTipoXml tipoXml, Type tipoOggetto, object oggetto, String nomeFileFinale, ref string pathFile, ref string strErrore)
        {
            try
            {
                // Both the App folder and its CARTELLA_APP_FATTEL subfolder are created when
                // missing, each path given with a trailing separator.
                string dirApp = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");

                if (!ClsGestoreFiles.EsistenzaCartella(dirApp, false))
                {
                    ClsGestoreFiles.CreaCartelle(dirApp + Path.DirectorySeparatorChar, false);
                }

                dirApp = Path.Combine(dirApp, CARTELLA_APP_FATTEL);

                if (!ClsGestoreFiles.EsistenzaCartella(dirApp, false))
                {
                    ClsGestoreFiles.CreaCartelle(dirApp + Path.DirectorySeparatorChar, false);
                }

                string nomeFile = null;
                if (tipoXml == enumTipoXml.FINALE)
                {
                    nomeFile = nomeFileFinale;
                }
                else
                {
                    // The name is In_ for INGRESSO and Out_ for every other non-FINALE type, then
                    // day, month, two-digit year, an underscore, then hours on a 12-hour clock
                    // (hh), minutes and seconds; two calls within the same second, or twelve hours
                    // apart to the second, produce the same name and the later write replaces the
                    // earlier file.
                    nomeFile = (tipoXml == enumTipoXml.INGRESSO ? "In_" : "Out_") + DateTime.Now.ToString("ddMMyy_hhmmss") + ".xml";
                }


                pathFile = Path.Combine(dirApp, nomeFile);

                // The object is serialized in memory through a UTF-8 writer, read back as text and
                // encoded again with a new UTF8Encoding, whose GetBytes adds no byte-order mark,
                // before the bytes are written to disk.
                MemoryStream memoryStream = new MemoryStream();
                StreamWriter streamWriter = new StreamWriter(memoryStream, System.Text.Encoding.UTF8);

                XmlSerializer xmlSerializer = new XmlSerializer(tipoOggetto);
                xmlSerializer.Serialize(streamWriter, oggetto);
                memoryStream.Seek(0, SeekOrigin.Begin);

                string xml = new StreamReader(memoryStream).ReadToEnd();
                byte[] result = new System.Text.UTF8Encoding().GetBytes(xml);

                File.WriteAllBytes(pathFile, result);

                // Existence is checked again after writing, and a missing file is reported as an
                // XML that was not created.
                if (!File.Exists(pathFile))
                {
                    strErrore = clsErrori.GetErrorDescription(enumErrore.EXC_XML_NON_CREATO, pathFile);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Only the exception message is returned, without the stack trace.
                strErrore = ex.Message; ;
                return false;
            }
        }
        #endregion

        #region Funzioni SDK

        /// <summary>
        /// Restituisce i parametri per il lancio del plugin Fattura Elettronica
        /// </summary>
        /// <param name="aziendaBus">Parametro azienda</param>                
        /// <param name="dittaBus">Parametro ditta</param>
        /// <param name="operatoreBus">Parametro operatore</param>                
        /// <param name="par">Risultato in uscita</param>
        /// <param name="strErrori">Stringa in uscita errori</param>
        /// <returns></returns>
        public bool SDK_FE_GetParametri(string aziendaBus, string dittaBus, string operatoreBus, ref ClsFE_Parametri par, ref string strErrori)
        {
            // The three out values from GetDatiBF feed the next steps; each step stops at the
            // first failure and leaves its own message in strErrori.
            string DittaZalveNix;
            string DittaBusinessFile;
            string utenteBusinessFile;
            //cerco i dati BF in base a username BF e azienda Gestionale
            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, false, out DittaBusinessFile, out DittaZalveNix, out utenteBusinessFile, ref strErrori))
            {
                return false;
            }

            //verifico preliminare login su busf f FE.
            if (!ChekLoginAndB06(ref strErrori, DittaBusinessFile, utenteBusinessFile))
            {
                return false;
            }

            //faccio la logina sull ditta BF e prendo i parametri
            if (!GetParametri(DittaZalveNix, ref par, ref strErrori))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Restituisce i parametri per il lancio del plugin NextStorageOnline Fatture
        /// </summary>
        /// <param name="aziendaBus">Parametro azienda</param>                
        /// <param name="dittaBus">Parametro ditta</param>
        /// <param name="operatoreBus">Parametro operatore</param>                
        /// <param name="par">Risultato in uscita</param>
        /// <param name="strErrori">Stringa in uscita errori</param>
        /// <returns></returns>
        public bool SDK_NSO_GetParametri(string aziendaBus, string dittaBus, string operatoreBus, ref ClsFE_Parametri par, ref string strErrori)
        {
            // Same sequence as the FE method, but the login is done inline, with no module licence
            // check, and on failure the login message is replaced by the wrong-user error for that
            // user and BF company.
            string DittaZalveNix;
            string DittaBusinessFile;
            string utenteBusinessFile;
            //cerco i dati BF in base a username BF e azienda Gestionale
            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, false, out DittaBusinessFile, out DittaZalveNix, out utenteBusinessFile, ref strErrori))
            {
                return false;
            }

            string msgErrore = "";
            bool ValidDitta = false;
            //torno nuovamente sulla ditta BF
            if (!LoginBusinessFile(DittaBusinessFile, utenteBusinessFile, "", false, ref ValidDitta, ref msgErrore))
            {
                strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_LOGIN_ERRATO_UTENTE, utenteBusinessFile, DittaBusinessFile);
                return false;
            }

            //faccio la logina sull ditta BF e prendo i parametri
            if (!GetParametri(DittaZalveNix, ref par, ref strErrori))
            {
                return false;
            }

            return true;
        }


        /// <summary>
        /// Restituisce i elenco delle cartelle in base a ditta BF e impronta DITTA INF.
        /// </summary>
        /// <param name="aziendaBus">Parametro azienda</param>                
        /// <param name="dittaBus">Parametro ditta</param>
        /// <param name="operatoreBus">Parametro operatore</param>                
        /// <param name="par">Risultato in uscita</param>
        /// <param name="strErrori">Stringa in uscita errori</param>
        /// <returns></returns>
        public bool SDK_NSO_GetParametriCartelle(string aziendaBus, string dittaBus, string operatoreBus, ref ClsNso_Cartelle_Collection par, ref string strErrori)
        {
            // After login and the NextStorageOnlineFatture licence check, the folders are read by
            // the ZalveNix company; success does not depend on how many folders are found.
            string DittaZalveNix;
            string DittaBusinessFile;
            string utenteBusinessFile;
            //cerco i dati BF in base a username BF e azienda Gestionale
            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, false, out DittaBusinessFile, out DittaZalveNix, out utenteBusinessFile, ref strErrori))
            {
                return false;
            }

            //verifico preliminare login su busf f FE.
            if (!ChekLoginAndB19(ref strErrori, DittaBusinessFile, utenteBusinessFile))
            {
                return false;
            }

            par = ClsNso_Cartelle.GetAllCollectionByDittaZalveNix(DittaZalveNix);

            return true;
        }

        /// <summary>
        /// Restituisce i elenco di caselle mail in base a ditta BF e impronta DITTA INF.
        /// </summary>
        /// <param name="aziendaBus">Parametro azienda</param>                
        /// <param name="dittaBus">Parametro ditta</param>
        /// <param name="operatoreBus">Parametro operatore</param>                
        /// <param name="par">Risultato in uscita</param>
        /// <param name="strErrori">Stringa in uscita errori</param>
        /// <returns></returns>
        public bool SDK_NSO_GetParametriPec(string aziendaBus, string dittaBus, string operatoreBus, ref ClsNso_Mail_Collection par, ref string strErrori)
        {
            // Same flow as the folder method, returning the mailboxes of the ZalveNix company
            // instead.
            string dittaBusinessFile;
            string dittaZalveNix;
            string utenteBusinessFile;
            //cerco i dati BF in base a username BF e azienda Gestionale
            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, false, out dittaBusinessFile, out dittaZalveNix, out utenteBusinessFile, ref strErrori))
            {
                return false;
            }

            //verifico preliminare login su busf f FE.
            if (!ChekLoginAndB19(ref strErrori, dittaBusinessFile, utenteBusinessFile))
            {
                return false;
            }

            par = ClsNso_Mail.GetAllCollectionByDittaZalveNix(dittaZalveNix);

            return true;
        }

        /// <summary>
        /// Sono necessari i dati di login perchè l'invio con dll NSOfatture sempre riportata su utente Windows e quindi magari la cartella di notifica dovrebbe stare 
        /// sotto la ditta del servizio e non con la ditta di quello che lo lancia da altro programma...
        /// Oppure è possibile verificare giusto qui se con quell'utente Windows su quella ditta del servizio si puà scrivere nella cartella prevista
        /// </summary>
        private bool ChekLoginAndB19(ref string strErrori, string dittaBf, string utenteBf)
        {
            //torno nuovamente sulla ditta BF
            string msgErrore = "";
            // The licence for NextStorageOnlineFatture is checked only after the login succeeds,
            // and either failure overwrites strErrori.
            bool ValidDitta = false;
            if (!LoginBusinessFile(dittaBf, utenteBf, "", false, ref ValidDitta, ref msgErrore))
            {
                strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_LOGIN_ERRATO_UTENTE, utenteBf, dittaBf);
                return false;
            }

            //control licenza
            if (!new ClsSecurity().IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.NextStorageOnlineFatture, false))
            {
                strErrori = clsErrori.GetErrorDescription(enumErrore.LICENZA_FE_NO_ENABLE);
                return false;
            }

            return true;
        }

        private bool GetParametri(string dittaZalveNix, ref ClsFE_Parametri par, ref string strErrori)
        {
            // Primary-key lookup by ZalveNix company code; when no row exists, par is left null
            // and the error names the code that was looked up.
            par = ClsFE_Parametri.GetByPk(dittaZalveNix);
            if (par == null)
            {
                strErrori = clsErrori.GetErrorDescription(enumErrore.ERR_RECORD_NO_TROVATO, dittaZalveNix);
                return false;
            }
            return true;
        }

        #endregion
    }
}

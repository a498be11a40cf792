/*
 * Fills and resets e-invoice (FE) related data on a document. ValorizzaAttributiFEdaFile loads the
 * category's FE mapping detail and checks that at least one entry has a header mapping. It then
 * reads each mapped field from a plain XML invoice through AnalizzaXPath, adding any alternate
 * fields, and drops alphanumeric values longer than the category perspective allows before handing
 * the rest to AggiornaAttributi. Optionally it also copies fixed header values into ref
 * parameters, choosing paths by FormatoTrasmissione. The copy and reset helpers work on
 * ValoriCorpo entries matched by CorpoCat.Nome, and AggiornaAttributiFENotifichePassive runs a
 * metadata check once before updating each document in a list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.SqlClient;
using System.Xml;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Aggiornamento attributi Notifiche Passive FE
        /// </summary>
        public static Boolean AggiornaAttributiFENotifichePassive(List<Documento> listaDocumenti, ref string errore)
        {
            // Any exception, from the metadata check or from a per-document update, is logged
            // through ClsException.GestException and turned into false.
            try
            {
                // retValue starts true and only ever flips to false, so true means every document
                // in the list was updated.
                Boolean retValue = true;
                string errCausa = "";
                errCausa = "";

                // The metadata check runs once before any document; if it fails, no document is
                // touched and errore holds whatever the check wrote.
                if (!EntityDinamica.ControlloMetadatiAttributiFENotifichePassive(ref errore))
                    return false;

                // The loop does not stop at a failure, so every document is attempted; errore is
                // assigned rather than appended, so afterwards it describes the last document that
                // failed.
                foreach (var doc in listaDocumenti)
                {
                    if (!EntityDinamica.AggiornaAttributiFENotifichePassive(ClsFramework.CodiceDitta, doc.idCategoria, doc.idDocumento, ref errCausa))
                    {
                        errore = "Documento idcampo: '" + doc.idDocumento.ToString() + "' Errore: " + errCausa + Environment.NewLine;
                        retValue = false;
                    }
                }

                return retValue;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiornaAttributiFENotifichePassive");
                return false;
            }
        }

        /// <summary>
        /// MemberwiseClone makes a shallow copy: reference-type fields are copied as references, so
        /// the clone and the original share the objects they point to.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }

        public void CopiaCampiSistema(ClsDocumento docOriginale)
        {
            // Only fields flagged CampoDiSistema are copied, matched by CorpoCat.Nome rather than
            // position; a name with no match in this document is skipped.
            foreach (ValoriCorpoDocumento valoreCorpo in docOriginale.ValoriCorpo)
            {
                if (valoreCorpo.CorpoCat.CampoDiSistema == true)
                {
                    var valoreCorpoDaValorizzare = this.ValoriCorpo.Find((x) => x.CorpoCat.Nome == valoreCorpo.CorpoCat.Nome);

                    if (valoreCorpoDaValorizzare != null)
                        valoreCorpoDaValorizzare.Valore = valoreCorpo.Valore;
                }
            }

            // BusSalvataggio is taken from the original after the system fields, so the copy also
            // shares its save setting.
            this.BusSalvataggio = docOriginale.BusSalvataggio;
        }

        public void ResetCampiSistema()
        {
            // Clears the download path, then puts every system field back to its category
            // ValDefault; non-system fields keep their values.
            this.pathCompletoFileDowload = "";
            // reset dei campi che sono di sistema: DataMod, DataCreazione, Operatore ...
            foreach (ValoriCorpoDocumento valoreCorpo in this.ValoriCorpo)
            {
                if (valoreCorpo.CorpoCat.CampoDiSistema == true)
                    valoreCorpo.Valore = valoreCorpo.CorpoCat.ValDefault;
            }
        }

        /// <summary>
        /// Metodo pubblico usato nel caso in cui eredito i valori di una copia (SO.FindByCopy) quasi
        /// tutti i parametri mi servono quindi li devo resettare
        /// </summary>
        public void ResetValoriDaCopia()
        {
            // Returns the document to a "new" state: no id, no protocol type or series, and no
            // extraction lock.
            this.idDocumento = 0;
            this.TipoProtocollo = "";
            this.SerieProtocollo = "";
            this.isLockFileEstratto = false;
            // Each Find assumes the named field exists; List.Find returns null on a miss, so a
            // missing name throws a NullReferenceException here, since there is no catch. The
            // extraction date is written as text for 1 January 1900 using the current culture's
            // format.
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataFileEstratto")).Valore = new DateTime(1900, 1, 1, 0, 0, 0, 0).ToString();
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFileEstratto")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("UtenteFileEstratto")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore = "";

            // "Numero Revisione" and "Padre Revisione" are assigned twice; the later writes win,
            // so both end as "0" and "Ultima Revisione" becomes "S".
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore = "S";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = "0";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID oggetto doceasy")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID stato doceasy")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = "";
            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore = "0";

            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore = "";
        }

        /// <summary>
        /// strErrori is appended to, never cleared. The ref header outputs are filled only when
        /// retValueFissi is true. Returns false on an unmapped category or on any exception.
        /// </summary>
        public bool ValorizzaAttributiFEdaFile(string versione, string PathXmlChiaro, bool retValueFissi, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero, ref string strRagioneSociale, ref string CodiceFiscalePrestatore, ref string strErrori)
        {
            try
            {
                Cls_FE_Mappature_Dettaglio_Collection dt;
                TestaCategoria t;
                StrutturaProspettive_Collection prospettiva;
                bool flag = false;

                // A null or empty mapping both count as "category not mapped", and the error text
                // uses the category description.
                dt = Cls_FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli((int)this.idCategoria);

                // controlli
                if (dt == null)
                {
                    t = TestaCategoria.GetByPk((int)this.idCategoria);
                    strErrori += clsErrori.GetErrorDescription(enumErrore.FE_CATEGORIA_NON_MAPPATA, new string[] { t.Descrizione });
                    return false;
                }

                if (dt.Count == 0)
                {
                    t = TestaCategoria.GetByPk((int)this.idCategoria);
                    strErrori += clsErrori.GetErrorDescription(enumErrore.FE_CATEGORIA_NON_MAPPATA, new string[] { t.Descrizione });
                    return false;
                }

                // The category perspective is loaded here for the length check on each read value.
                prospettiva = StrutturaProspettive.GetByCodice(this.idCategoria.Value);

                // Besides being non-empty, the mapping needs at least one entry linked to a header
                // (FE_Mappatura_Testata_ID > 0), otherwise the category is treated as unmapped.
                foreach (var item in dt)
                    if (item.FE_Mappatura_Testata_ID > 0)
                    {
                        flag = true;
                        break;
                    }

                if (flag == false)
                {
                    t = TestaCategoria.GetByPk((int)this.idCategoria);
                    strErrori += clsErrori.GetErrorDescription(enumErrore.FE_CATEGORIA_NON_MAPPATA, new string[] { t.Descrizione });
                    return false;
                }

                XmlTextReader reader = new XmlTextReader(PathXmlChiaro);
                // With XmlResolver null, external entities or DTDs referenced by the file are not
                // fetched while loading.
                reader.XmlResolver = null;
                var xml = new XmlDocument();
                xml.Load(reader);
                reader.Close();
                XmlElement root;

                root = xml.DocumentElement;

                // leggo valori campi
                Dictionary<int, string> valoriHashtable = new Dictionary<int, string>();

                // Only entries with a positive FE_Codice_Campo are read; the dictionary key is the
                // category field number.
                foreach (var item in dt)
                    if (item.FE_Codice_Campo > 0)
                    {
                        Cls_FE_Campi_Import campoXml = Cls_FE_Campi_Import.GetByPk(item.FE_Codice_Campo);
                        string valore = AnalizzaXPath(campoXml, root);

                        // recupero il campo alternativo
                        if (valore == string.Empty && campoXml.ID_Alternativo != string.Empty)
                        {
                            List<int> campiAlternativi = campoXml.ID_Alternativo.Split(',').Select(x => int.Parse(x)).ToList();
                            foreach (var id in campiAlternativi)
                            {
                                Cls_FE_Campi_Import campoXmlAlternativo = Cls_FE_Campi_Import.GetByPk(id);
                                string valoreAlternativo = AnalizzaXPath(campoXmlAlternativo, root);

                                if (valoreAlternativo != string.Empty)
                                    valore += " " + valoreAlternativo;
                            }
                        }
                        // fine campi alternativi

                        // controllo lunghezza campi alf

                        Boolean analizzaLunghezza = true;
                        // A value is dropped entirely, not truncated, when its perspective field
                        // is non-system ("N"), alphanumeric ("A") and shorter than the value. For
                        // example, Lunghezza 10 with a 14-character value is skipped. Fields
                        // without a perspective entry are always kept.
                        var strutturaProspettiva = prospettiva.Find(x => x.NumCampo == item.numCampoCategoria);

                        if (strutturaProspettiva != null)
                        {
                            StrutturaProspettive sp = strutturaProspettiva;
                            int lunghezza = sp.Lunghezza.Value;

                            if (sp.CampoDiSistema == "N" && sp.Tipo == "A" && lunghezza < valore.Length)
                                analizzaLunghezza = false;
                        }

                        // Dictionary.Add throws on a duplicate key, so two mapping entries for the
                        // same category field make the method return false.
                        if (analizzaLunghezza)
                            valoriHashtable.Add(item.numCampoCategoria, valore);
                    }
                // fine lettura valori campi
                if (retValueFissi == true)
                {
                    // DateTime.TryParse uses the current culture; on failure the out parameter
                    // sets dtData to DateTime.MinValue, overwriting the caller's value.
                    XmlNode nodoTmp = root.SelectSingleNode("FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Data");
                    if (nodoTmp != null)
                        DateTime.TryParse(nodoTmp.InnerText.ToString(), out dtData);

                    nodoTmp = root.SelectSingleNode("FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Numero");
                    if (nodoTmp != null)
                    {
                        string tmpnumero = nodoTmp.InnerText;
                        strSerieNumero = tmpnumero.ToString();
                    }
                    // FormatoTrasmissione is searched anywhere in the document; if it is absent,
                    // InnerText on null throws and the method returns false. FSM10 reads the buyer
                    // from IdentificativiFiscali and AltriDatiIdentificativi and the seller tax
                    // code directly under CedentePrestatore; other formats use the DatiAnagrafici
                    // paths. Each ref output changes only when its node is found.
                    if (root.SelectSingleNode("//FormatoTrasmissione").InnerText.ToUpper() == "FSM10")
                    {
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/IdentificativiFiscali/CodiceFiscale");
                        if (nodoTmp != null)
                        {
                            string tmpC = nodoTmp.InnerText;
                            strCodiceFiscale = tmpC.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/IdentificativiFiscali/IdFiscaleIVA/IdCodice");
                        if (nodoTmp != null)
                        {
                            string tmpP = nodoTmp.InnerText;
                            strPartitaIva = tmpP.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/AltriDatiIdentificativi/Denominazione");
                        if (nodoTmp != null)
                        {
                            string tmpRs = nodoTmp.InnerText;
                            strRagioneSociale = tmpRs.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CedentePrestatore/CodiceFiscale");
                        if (nodoTmp != null)
                        {
                            string tmpCodiceFiscalePrestatore = nodoTmp.InnerText;
                            CodiceFiscalePrestatore = tmpCodiceFiscalePrestatore.ToString();
                        }
                    }
                    else
                    {
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/CodiceFiscale");
                        if (nodoTmp != null)
                        {
                            string tmpC = nodoTmp.InnerText;
                            strCodiceFiscale = tmpC.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/IdFiscaleIVA/IdCodice");
                        if (nodoTmp != null)
                        {
                            string tmpP = nodoTmp.InnerText;
                            strPartitaIva = tmpP.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/Anagrafica/Denominazione");
                        if (nodoTmp != null)
                        {
                            string tmpRs = nodoTmp.InnerText;
                            strRagioneSociale = tmpRs.ToString();
                        }
                        nodoTmp = root.SelectSingleNode("FatturaElettronicaHeader/CedentePrestatore/DatiAnagrafici/CodiceFiscale");
                        if (nodoTmp != null)
                        {
                            string tmpCodiceFiscalePrestatore = nodoTmp.InnerText;
                            CodiceFiscalePrestatore = tmpCodiceFiscalePrestatore.ToString();
                        }
                    }
                }

                // Attributes are updated only after all reading has succeeded, so an earlier
                // exception leaves the document's attributes unchanged.
                AggiornaAttributi(valoriHashtable);

                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaAttributiFEdaFile");
                return false;
            }
        }

        /// <summary>
        /// Returns "" for a null definition or a missing node; exceptions are swallowed, keeping
        /// whatever valore held when they occurred.
        /// </summary>
        private string AnalizzaXPath(Cls_FE_Campi_Import campoXml, XmlElement root)
        {
            string valore = "";

            if (campoXml != null)
            {
                try
                {
                    XmlNode nodo = root.SelectSingleNode(campoXml.XPathNavigator);

                    if (nodo != null)
                    {
                        //Workaround, corregge un errore di mappatura della denominazione
                        if (campoXml.XPathNavigator.Trim().ToLower().Replace(" ", "").Replace("/", "") == "FatturaElettronicaHeader/CedentePrestatore/DatiAnagrafici/Anagrafica/Denominazione".ToLower().Replace(" ", "").Replace("/", "") ||
                            campoXml.XPathNavigator.Trim().ToLower().Replace(" ", "").Replace("/", "") == "FatturaElettronicaHeader/CessionarioCommittente/DatiAnagrafici/Anagrafica/Denominazione".ToLower().Replace(" ", "").Replace("/", ""))
                        {
                            campoXml.Separatore = "I";
                            campoXml.LunghezzaCampo = 50;
                            campoXml.IndiceSeparatore = 0;
                        }

                        valore = nodo.InnerText;

                        // Any separator other than "I" or "F" uses its first character to split
                        // the text and take part IndiceSeparatore. For example, "IT-123" with "-"
                        // and index 1 gives "123", while text without the separator becomes a
                        // single space. An index past the last part throws before the assignment,
                        // so the unsplit text is returned.
                        if (campoXml.Separatore != null && campoXml.Separatore != "" && campoXml.Separatore != "I" && campoXml.Separatore != "F")
                        {
                            Char separatore = campoXml.Separatore.ToCharArray()[0];

                            if (valore.IndexOf(separatore) != -1)
                                valore = valore.Split(separatore)[campoXml.IndiceSeparatore];
                            else
                                valore = " ";
                        }

                        // "I" cuts from the start: a positive length keeps the first N characters,
                        // so a 60-character name with 50 gives its first 50. A negative length
                        // drops the first |N|, so "ABC12345" with -3 gives "12345".
                        if (campoXml.Separatore != null && campoXml.Separatore == "I")
                        {
                            if (campoXml.LunghezzaCampo > 0 && valore.Length > campoXml.LunghezzaCampo)
                                valore = valore.Substring(0, campoXml.LunghezzaCampo);

                            if (campoXml.LunghezzaCampo < 0 && valore.Length > Math.Abs(campoXml.LunghezzaCampo))
                                valore = valore.Substring(Math.Abs(campoXml.LunghezzaCampo));
                        }

                        // "F" cuts from the end: a positive length keeps the last N characters, so
                        // "XY001234" with 4 gives "1234". A negative length drops the last |N|, so
                        // "12345" with -2 gives "123". Nothing changes when the text is not longer
                        // than |N|.
                        if (campoXml.Separatore != null && campoXml.Separatore == "F")
                        {
                            if (campoXml.LunghezzaCampo > 0 && (valore.Length - campoXml.LunghezzaCampo) > 0)
                                valore = valore.Substring(valore.Length - campoXml.LunghezzaCampo);

                            if (campoXml.LunghezzaCampo < 0 && (valore.Length - Math.Abs(campoXml.LunghezzaCampo)) > 0)
                                valore = valore.Substring(0, valore.Length - Math.Abs(campoXml.LunghezzaCampo));
                        }

                        // After any splitting or cutting, every '|' character is removed from the
                        // result.
                        valore = valore.Replace("|", "");
                    }
                }
                catch
                {
                }
            }

            return valore;
        }
    }
}

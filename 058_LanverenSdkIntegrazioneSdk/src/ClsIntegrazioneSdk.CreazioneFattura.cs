/*
 * Converts an invoice held in the FattElettrScambio exchange model into the FattElettr_1_2_1
 * model, inside one private method of the partial ClsIntegrazioneSdk class. The header is
 * assembled first in a local object, section by section: transmission data, supplier, fiscal
 * representative, customer and third party. Each section is taken from the input when it is
 * present and otherwise from the ClsFE_Parametri settings. The body is then built from the first
 * input body only, covering general data, lines, summaries, vehicles, payments and attachments.
 * Every check appends to one error string, and success is decided at the end. Exceptions are
 * caught and turned into a false return that carries their text.
 */
using Lanveren.BusinessObject.GestoreFramework;
using System;

namespace Lanveren.Sdk.IntegrazioneSdk
{
	public partial class ClsIntegrazioneSdk : IDisposable
	{
        /// <summary>
        /// Builds a FatturaPA 1.2.1 invoice from the exchange structure. Header sections missing
        /// from the input are filled from par. Returns true only when no error message was
        /// collected. objOut is assigned before any validation, so on a false return it still holds
        /// a partly filled invoice. strErrori is written only on failure.
        /// </summary>
        private bool CreazioneOggettoFatturazioneElettronica(FattElettrScambio.FatturaElettronicaType objIn, ClsFE_Parametri par, out FattElettr_1_2_1.FatturaElettronicaType objOut, ref string strErrori)
        {
            // The out parameter must be definitely assigned on every path, the catch included, so
            // it is set before the try. If an exception occurred before the invoice object below
            // is created, the caller would receive null.
            objOut = null;
            try
            {
                // Starts as null. Every failed check appends its message with +=, which treats
                // null as empty, and any non-empty result makes the method return false.
                string sErrore = null;
                // Shared by every helper that reports a failing property name. Each helper
                // overwrites it, so it is meaningful only right after the call that failed.
                string sNomeProprieta = "";
                // Stays true only while the supplier comes from par. The par-based stable
                // organisation, REA, contacts, administration reference and fiscal representative
                // are added only in that case.
                bool bDatiParametrizzabili = true;

                // The invoice object is handed out through objOut before any check runs. The
                // header is attached to it once all header sections are done, and the body only at
                // the very end.
                objOut = new FattElettr_1_2_1.FatturaElettronicaType();
                // The version follows ClientePrivato alone: FPR12 for a private customer,
                // otherwise FPA12. It is not taken from the incoming FormatoTrasmissione, so the
                // two can differ.
                objOut.versione = objIn.FatturaElettronicaHeader.ClientePrivato ? FattElettr_1_2_1.FormatoTrasmissioneType.FPR12 : FattElettr_1_2_1.FormatoTrasmissioneType.FPA12;

                // The header is filled in this local variable and attached to objOut only after
                // every header section, including the third party, has been processed.
                FattElettr_1_2_1.FatturaElettronicaHeaderType header = new FattElettr_1_2_1.FatturaElettronicaHeaderType();
                header.DatiTrasmissione = new FattElettr_1_2_1.DatiTrasmissioneType();
                // IdTrasmittente is created unconditionally. In the input branch it stays empty
                // when the input has no IdTrasmittente. In the par branch a missing code or
                // country leaves that field null while its error is recorded.
                header.DatiTrasmissione.IdTrasmittente = new FattElettr_1_2_1.IdFiscaleType();

                // When the input carries transmission data it is copied without validation. Only
                // the branch that builds it from par adds errors.
                if (objIn.FatturaElettronicaHeader.DatiTrasmissione != null)
                {
                    // trasmittente
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente != null)
                    {
                        // Code and country are copied as given, null or empty values included, and
                        // no error is raised in this branch.
                        header.DatiTrasmissione.IdTrasmittente.IdCodice = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice;
                        header.DatiTrasmissione.IdTrasmittente.IdPaese = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese;
                    }

                    // trasmissione
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione == FattElettrScambio.FormatoTrasmissioneType.FPA12)
                        header.DatiTrasmissione.FormatoTrasmissione = FattElettr_1_2_1.FormatoTrasmissioneType.FPA12;
                    else
                        header.DatiTrasmissione.FormatoTrasmissione = FattElettr_1_2_1.FormatoTrasmissioneType.FPR12;
                    // The format mapping above sends any incoming value other than FPA12 to FPR12.
                    // The recipient code here comes from DatiTrasmissione, whereas the par branch
                    // below reads the header-level CodiceDestinatario, and ClientePrivato plays no
                    // part in this branch.
                    header.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario;
                    // Takes the PEC from the header, not from DatiTrasmissione, and copies it only
                    // when non-empty.
                    if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                    {
                        // In this branch a recipient code and a PEC can both end up set, because
                        // neither replaces the other here.
                        header.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;
                    }

                    // contatto
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente != null)
                    {
                        // The contact block is created whenever the input has one, even if both
                        // phone and email are empty.
                        header.DatiTrasmissione.ContattiTrasmittente = new FattElettr_1_2_1.ContattiTrasmittenteType();
                        // Each of phone and email is copied only when non-empty. An input block
                        // with both empty therefore yields a ContattiTrasmittente whose two
                        // properties are left unset.
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono))
                        {
                            // The input phone is copied raw, unlike the par phone further down,
                            // which goes through SetToBasicLatin.
                            header.DatiTrasmissione.ContattiTrasmittente.Telefono = objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono;
                        }
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email))
                        {
                            // The input email is copied untrimmed, while the par email below is
                            // trimmed.
                            header.DatiTrasmissione.ContattiTrasmittente.Email = objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email;
                        }
                    }
                }
                else  // senza dati trasmissione
                {
                    // ∑ dati trasmittente
                    if (string.IsNullOrEmpty(par.Tramisttente_IdCodice))
                    {
                        // Messages are concatenated in the order the checks run, and nothing is
                        // inserted between them here. Any separation between one message and the
                        // next comes from the text GetErrorDescription returns.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TramIdCodiceVuoto);
                    }
                    else
                    {
                        // The configured value is used as is, with no trimming or format check.
                        header.DatiTrasmissione.IdTrasmittente.IdCodice = par.Tramisttente_IdCodice;
                    }

                    // ‚Ä° dati trasmittente
                    if (string.IsNullOrEmpty(par.Tramisttente_IdPaese))
                    {
                        // The two transmitter id parts are checked independently. An empty code
                        // together with an empty country therefore yields two messages.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TramIdPaeseVuoto);
                    }
                    else
                    {
                        header.DatiTrasmissione.IdTrasmittente.IdPaese = par.Tramisttente_IdPaese;
                    }

                    // formato trasmissione e Destinatario
                    if (!objIn.FatturaElettronicaHeader.ClientePrivato)
                    {
                        // Versione B2B
                        if (string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario))
                        {
                            // For a non-private customer only CodiceDestinatario counts, and a PEC
                            // alone is not enough. When the code is empty, this message is
                            // recorded and FormatoTrasmissione and CodiceDestinatario stay at
                            // their defaults.
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_FormatoTrasmissoneVuoto);
                        }
                        else
                        {
                            // For a non-private customer objOut.versione is also FPA12, so in this
                            // branch the transmission format and the version agree.
                            header.DatiTrasmissione.FormatoTrasmissione = FattElettr_1_2_1.FormatoTrasmissioneType.FPA12;
                            header.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                        }
                    }
                    else
                    {
                        // Versione B2C
                        if (string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario) && string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                        {
                            // A private customer needs at least one of a recipient code or a PEC.
                            // Example: code and PEC both empty gives this error. Code set and PEC
                            // empty uses the code. PEC set, whatever the code, takes the PEC
                            // branch below.
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_DatiMancantiTrasmissioneB2C);
                        }
                        else
                        {
                            // This matches the FPR12 version already set on objOut for a private
                            // customer.
                            header.DatiTrasmissione.FormatoTrasmissione = FattElettr_1_2_1.FormatoTrasmissioneType.FPR12;

                            // PEC takes priority over a recipient code. When a PEC is present the
                            // code is replaced by the fixed seven-zero value, and the PEC carries
                            // the destination.
                            if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                            {
                                // Example: code ABC1234 and a PEC both given. The output carries
                                // the seven-zero code and the PEC, and ABC1234 does not appear
                                // anywhere in the header.
                                header.DatiTrasmissione.CodiceDestinatario = "0000000";
                                header.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;
                            }
                            else
                            {
                                // Reached only with an empty PEC, so the code that passed the
                                // check above is copied as given.
                                header.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                            }
                        }
                    }

                    // ¬∞ telefono e email
                    if (!string.IsNullOrEmpty(par.Trasmittente_Telefono) || !string.IsNullOrEmpty(par.Trasmittente_Email))
                    {
                        // Created only when par has a phone or an email. The input branch, by
                        // contrast, creates the block whenever the input has one.
                        header.DatiTrasmissione.ContattiTrasmittente = new FattElettr_1_2_1.ContattiTrasmittenteType();
                        if (!string.IsNullOrEmpty(par.Trasmittente_Telefono))
                        {
                            // The phone goes through SetToBasicLatin. The email is only trimmed.
                            header.DatiTrasmissione.ContattiTrasmittente.Telefono = SetToBasicLatin(par.Trasmittente_Telefono);
                        }
                        if (!string.IsNullOrEmpty(par.Trasmittente_Email))
                        {
                            // The emptiness check runs on the untrimmed value, so Trim can still
                            // produce an empty string that gets assigned. Example: a setting of
                            // three spaces passes the check and is written as an empty string.
                            header.DatiTrasmissione.ContattiTrasmittente.Email = par.Trasmittente_Email.Trim();
                        }
                    }
                }

                // The supplier, its registry data and its VAT id object are created here whichever
                // branch then fills them.
                header.CedentePrestatore = new FattElettr_1_2_1.CedentePrestatoreType();
                header.CedentePrestatore.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiCedenteType();
                // In the input branch this IdFiscaleIVA stays empty when the input supplier has
                // none, because only its fields are filled conditionally.
                header.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();

                // A supplier present in the input wins over par entirely, and none of the par
                // supplier fields are consulted in this branch.
                if (objIn.FatturaElettronicaHeader.CedentePrestatore != null)
                {
                    // Clearing this flag suppresses every later par-based supplier extra, even
                    // when its *_Presente setting is true.
                    bDatiParametrizzabili = false;
                    // DatiAnagrafici of the input supplier is read without a null check. A
                    // supplier lacking it sends control to the catch.
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        // VAT code and country are copied without checks, so empty values pass
                        // through with no error.
                        header.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                        header.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                    }
                    // An empty input fiscal code skips the assignment and leaves the output field
                    // unset.
                    if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale))
                    {
                        header.CedentePrestatore.DatiAnagrafici.CodiceFiscale = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale;
                    }
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica != null)
                    {
                        // A fresh output registry is created and filled by CreazioneAnagraficaType
                        // below. When the input supplier has no Anagrafica, the output supplier
                        // has none either.
                        header.CedentePrestatore.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();

                        // The three name parts start as empty strings, so a kind missing from the
                        // input reaches the helper as an empty string rather than null. Titolo and
                        // CodEORI are overwritten below with whatever the input holds, null
                        // included.
                        string sDenominazione = "";
                        string sNome = "";
                        string sCognome = "";
                        string sTitolo = "";
                        string sCodEORI = "";

                        // Items and ItemsElementName are parallel arrays. Each entry's kind is
                        // read at the same index, and for repeated kinds the last one wins. Kinds
                        // other than the three named here are ignored.
                        if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName != null)
                        {
                            // Example: kinds Nome, Cognome, Nome with Items A, B, C give sNome C,
                            // sCognome B and an empty sDenominazione. The loop bound is
                            // ItemsElementName, so Items must be at least as long, or the indexed
                            // read fails and the catch takes over.
                            for (int nCount = 0; nCount < objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName.Length; nCount++)
                            {
                                if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Denominazione)
                                {
                                    sDenominazione = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                                else if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Nome)
                                {
                                    sNome = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                                else if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Cognome)
                                {
                                    sCognome = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                            }
                        }
                        sTitolo = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Titolo;
                        sCodEORI = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.CodEORI;

                        // Name validation and formatting are delegated. A failure appends an error
                        // carrying the failing property name, and the loop over the rest of the
                        // invoice continues.
                        if (!CreazioneAnagraficaType(sDenominazione, sNome, sCognome, sTitolo, sCodEORI, ref header.CedentePrestatore.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                        {
                            // This failure uses the errFE_ErroreFormatoTerzoIntermediario_ key,
                            // together with the property name that CreazioneAnagraficaType wrote
                            // into sNomeProprieta.
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoTerzoIntermediario_, sNomeProprieta);
                        }
                    }

                    // The RF01 start value is only a placeholder. It is written to the output only
                    // when the conversion succeeds.
                    FattElettr_1_2_1.RegimeFiscaleType enumRegimeFiscale = FattElettr_1_2_1.RegimeFiscaleType.RF01;
                    // The enum is converted through its name string, so the names of the exchange
                    // RegimeFiscale values must match what the converter accepts.
                    if (!ConvertStringToFormatoRegimeFiscaleType(objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale.ToString(), ref enumRegimeFiscale))
                    {
                        // The failing value is reported through the enum's name string, the same
                        // text handed to the converter.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_FormatoRegimeFiscaleErrato, objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale.ToString());
                    }
                    else
                    {
                        // On a failed conversion RegimeFiscale keeps the output type's default,
                        // not the RF01 placeholder.
                        header.CedentePrestatore.DatiAnagrafici.RegimeFiscale = enumRegimeFiscale;
                    }

                    // The supplier address object is always created. Only non-empty input fields
                    // are copied into it.
                    header.CedentePrestatore.Sede = new FattElettr_1_2_1.IndirizzoType();
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.Sede != null)
                    {
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo))
                        {
                            // Only non-empty values overwrite, so an empty input string leaves the
                            // output field unset. Five fields are carried over in this branch, and
                            // Provincia is not among them.
                            header.CedentePrestatore.Sede.Indirizzo = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo;
                        }
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico))
                        {
                            header.CedentePrestatore.Sede.NumeroCivico = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico;
                        }
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP))
                        {
                            header.CedentePrestatore.Sede.CAP = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP;
                        }
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune))
                        {
                            header.CedentePrestatore.Sede.Comune = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune;
                        }
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione))
                        {
                            header.CedentePrestatore.Sede.Nazione = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione;
                        }
                    }
                }
                else
                {
                    // dati anagrafici
                    // ‚Ä° dati idFiscale
                    if (string.IsNullOrEmpty(par.Cedente_IdCodice))
                    {
                        // From here on every supplier field comes from par. Each mandatory one
                        // adds its own error when empty, so several messages can accumulate for
                        // one supplier.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteIdCodiceVuoto);
                    }
                    else
                    {
                        // The configured code is copied without trimming or format checks.
                        header.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Cedente_IdCodice;
                    }

                    // ¬∑ dati idFiscale
                    if (string.IsNullOrEmpty(par.Cedente_IdPaese))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteIdPaeseVuoto);
                    }
                    else
                    {
                        header.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Cedente_IdPaese;
                    }

                    // codice Fiscale
                    if (!string.IsNullOrEmpty(par.Cedente_CodiceFiscale))
                    {
                        // The fiscal code is optional here. An empty setting adds no error and
                        // leaves the field unset.
                        header.CedentePrestatore.DatiAnagrafici.CodiceFiscale = par.Cedente_CodiceFiscale;
                    }

                    // ¬∏ anagrafica sempre presente
                    header.CedentePrestatore.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                    // All five registry parts come from par, and the helper decides which
                    // combination is valid. A failure is reported with the
                    // errFE_ErroreFormatoRappresentFiscale_ key and the property name the helper
                    // set.
                    if (!CreazioneAnagraficaType(par.Cedente_Denominazione, par.Cedente_Nome, par.Cedente_Cognome, par.Cedente_Titolo, par.Cedente_CodEori, ref header.CedentePrestatore.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoRappresentFiscale_, sNomeProprieta);
                    }

                    // ‚Äî alboProfessionale + ¬∫ provinciaAlbo + ¬ª numeroIscrizioneAlbo + ‚Ä† dataIscrizioneAlbo
                    header.CedentePrestatore.DatiAnagrafici.AlboProfessionale = par.Cedente_AlboProfessionale;
                    // AlboProfessionale and ProvinciaAlbo are assigned with no check, even when
                    // the settings are null or empty.
                    header.CedentePrestatore.DatiAnagrafici.ProvinciaAlbo = par.Cedente_ProvinciaAlbo;
                    // Only the registration number is passed through SetToBasicLatin. The register
                    // name and province are copied as configured.
                    header.CedentePrestatore.DatiAnagrafici.NumeroIscrizioneAlbo = SetToBasicLatin(par.Cedente_NumeroIscrizioneAlbo);
                    // A null date skips the whole block, so the element stays unspecified, just as
                    // it does for the 1900-01-01 value.
                    if (par.Cedente_DataIscrizioneAlbo.HasValue)
                    {
                        // 1900-01-01 is treated as "no date". In that case
                        // DataIscrizioneAlboSpecified stays false and the element is omitted.
                        if (par.Cedente_DataIscrizioneAlbo != new System.DateTime(1900, 01, 01))
                        {
                            // The Specified flag marks the date as present. Setting only the value
                            // would leave the element out of the output.
                            header.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlboSpecified = true;
                            header.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo = par.Cedente_DataIscrizioneAlbo.Value;
                        }
                    }

                    // ¬Ω regimeFiscale
                    if (string.IsNullOrEmpty(par.Cedente_RegimeFiscale))
                    {
                        // Unlike the input branch, the par branch first tests for an empty string.
                        // An empty setting therefore yields errFE_CedenteRegimeFiscaleVuoto
                        // instead of a conversion error.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteRegimeFiscaleVuoto);
                    }
                    else
                    {
                        FattElettr_1_2_1.RegimeFiscaleType enumRegimeFiscale = FattElettr_1_2_1.RegimeFiscaleType.RF01;
                        // The conversion is tried only on a non-empty setting, and the failing
                        // text is included in the message.
                        if (!ConvertStringToFormatoRegimeFiscaleType(par.Cedente_RegimeFiscale, ref enumRegimeFiscale))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_FormatoRegimeFiscaleErrato, par.Cedente_RegimeFiscale);
                        }
                        else
                        {
                            header.CedentePrestatore.DatiAnagrafici.RegimeFiscale = enumRegimeFiscale;
                        }
                    }

                    // Sede
                    header.CedentePrestatore.Sede = new FattElettr_1_2_1.IndirizzoType();
                    // ¬ø Indirizzo
                    if (string.IsNullOrEmpty(par.Cedente_Indirizzo))
                    {
                        // Indirizzo, CAP, Comune and Nazione are mandatory in this branch, while
                        // NumeroCivico and Provincia are copied without checks.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteIndirizzoVuoto);
                    }
                    else
                    {
                        // The street is copied as configured, without SetToBasicLatin or trimming.
                        header.CedentePrestatore.Sede.Indirizzo = par.Cedente_Indirizzo;
                    }
                    //  numeroCivico
                    header.CedentePrestatore.Sede.NumeroCivico = par.Cedente_NumeroCivico;
                    // ¬¨ cap
                    if (string.IsNullOrEmpty(par.Cedente_Cap))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteCapVuoto);
                    }
                    else
                    {
                        header.CedentePrestatore.Sede.CAP = par.Cedente_Cap;
                    }
                    // ¬Ö comune
                    if (string.IsNullOrEmpty(par.Cedente_Comune))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteComuneVuoto);
                    }
                    else
                    {
                        header.CedentePrestatore.Sede.Comune = par.Cedente_Comune;
                    }
                    // Œ≤ provincia
                    header.CedentePrestatore.Sede.Provincia = par.Cedente_Provincia;
                    // ‚Ä†< nazione
                    if (string.IsNullOrEmpty(par.Cedente_Nazione))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CedenteNazioneVuoto);
                    }
                    else
                    {
                        header.CedentePrestatore.Sede.Nazione = par.Cedente_Nazione;
                    }
                }

                // .Value on the nullable flag throws when the setting is null. The catch below
                // then turns that into a false return with the exception text.
                if (par.Cedente_Organiz_Presente.Value && bDatiParametrizzabili)
                {
                    // The stable organisation fields are copied without checks.
                    header.CedentePrestatore.StabileOrganizzazione = new FattElettr_1_2_1.IndirizzoType();
                    // Example: with Cedente_Organiz_Presente true and the supplier from par, all
                    // six address fields are copied, empty ones included. With the supplier taken
                    // from the input, nothing is written even when the flag is true.
                    header.CedentePrestatore.StabileOrganizzazione.Indirizzo = par.Cedente_Organiz_Indirizzo;
                    header.CedentePrestatore.StabileOrganizzazione.NumeroCivico = par.Cedente_Organiz_NumeroCivico;
                    header.CedentePrestatore.StabileOrganizzazione.CAP = par.Cedente_Organiz_Cap;
                    header.CedentePrestatore.StabileOrganizzazione.Comune = par.Cedente_Organiz_Comune;
                    header.CedentePrestatore.StabileOrganizzazione.Provincia = par.Cedente_Organiz_Provincia;
                    header.CedentePrestatore.StabileOrganizzazione.Nazione = par.Cedente_Organiz_Nazione;
                }

                // .Value is the left operand of &&, so it is read before bDatiParametrizzabili. A
                // null setting therefore throws even when the supplier came from the input.
                if (par.Cedente_Rea_Presente.Value && bDatiParametrizzabili)
                {
                    header.CedentePrestatore.IscrizioneREA = new FattElettr_1_2_1.IscrizioneREAType();
                    // Office and REA number are copied as configured. Only CapitaleSociale,
                    // SocioUnico and StatoLiquidazione get extra handling.
                    header.CedentePrestatore.IscrizioneREA.Ufficio = par.Cedente_Rea_Ufficio;
                    header.CedentePrestatore.IscrizioneREA.NumeroREA = par.Cedente_Rea_Numero;
                    // CapitaleSociale is emitted only when configured, and is formatted with 2
                    // decimals.
                    if (par.Cedente_Rea_Capitale.HasValue)
                    {
                        header.CedentePrestatore.IscrizioneREA.CapitaleSocialeSpecified = true;
                        // CapitaleSociale receives whatever FormattazioneDecimaliPuntoSepMigliaia
                        // returns for 2 decimals, and the nullable setting is passed to it
                        // directly.
                        header.CedentePrestatore.IscrizioneREA.CapitaleSociale = FormattazioneDecimaliPuntoSepMigliaia(par.Cedente_Rea_Capitale, 2);
                    }
                    // SocioUnico is optional. When given, it must convert, and only then is it
                    // marked specified.
                    if (!string.IsNullOrEmpty(par.Cedente_Rea_SocioUnico))
                    {
                        // SU is only a placeholder. It reaches the output only after a successful
                        // conversion, together with SocioUnicoSpecified.
                        FattElettr_1_2_1.SocioUnicoType enumSocioUnico = FattElettr_1_2_1.SocioUnicoType.SU;
                        if (!ConvertStringToFormatoSocioUnicoType(par.Cedente_Rea_SocioUnico, ref enumSocioUnico))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_SocioUnicoCampoErrato, par.Cedente_Rea_SocioUnico);
                        }
                        else
                        {
                            header.CedentePrestatore.IscrizioneREA.SocioUnicoSpecified = true;
                            header.CedentePrestatore.IscrizioneREA.SocioUnico = enumSocioUnico;
                        }
                    }
                    // Once REA is enabled, StatoLiquidazione is mandatory and must convert.
                    if (string.IsNullOrEmpty(par.Cedente_Rea_StatoLiquidazione))
                    {
                        // Example: REA enabled with SocioUnico empty and StatoLiquidazione empty
                        // gives one error, for StatoLiquidazione only.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_StatoLiquidazioneVuoto);
                    }
                    else
                    {
                        // LN is a placeholder. On a failed conversion StatoLiquidazione keeps the
                        // output type's default and the failing text goes into the message.
                        FattElettr_1_2_1.StatoLiquidazioneType enumStatoLiquidazione = FattElettr_1_2_1.StatoLiquidazioneType.LN;
                        if (!ConvertStringToStatoLiquidazioneUnicoType(par.Cedente_Rea_StatoLiquidazione, ref enumStatoLiquidazione))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_StatoLiquidazioneErrato, par.Cedente_Rea_StatoLiquidazione);
                        }
                        else
                        {
                            header.CedentePrestatore.IscrizioneREA.StatoLiquidazione = enumStatoLiquidazione;
                        }
                    }
                }

                // Contacts are emitted only when enabled and at least one of phone, fax or email
                // is non-empty. The empty ones are still assigned, as empty strings or null.
                if ((par.Cedente_Contatti_Presente.Value && (!string.IsNullOrEmpty(par.Cedente_Contatti_Telefono)
                                                             || !string.IsNullOrEmpty(par.Cedente_Contatti_Fax)
                                                             || !string.IsNullOrEmpty(par.Cedente_Contatti_Email))) && bDatiParametrizzabili)
                {
                    // Example: phone set, fax and email empty gives a block with the phone filled
                    // and the other two copied as they are configured.
                    header.CedentePrestatore.Contatti = new FattElettr_1_2_1.ContattiType();
                    header.CedentePrestatore.Contatti.Telefono = par.Cedente_Contatti_Telefono;
                    header.CedentePrestatore.Contatti.Fax = par.Cedente_Contatti_Fax;
                    header.CedentePrestatore.Contatti.Email = par.Cedente_Contatti_Email;
                }

                // A reference in the input header always wins. The configured one is a fallback
                // only when the supplier also came from par.
                if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.RiferimentoAmministrazione))
                {
                    // The input reference passes through SetToBasicLatin before it is written.
                    header.CedentePrestatore.RiferimentoAmministrazione = SetToBasicLatin(objIn.FatturaElettronicaHeader.RiferimentoAmministrazione);
                }
                else if (bDatiParametrizzabili)
                {
                    // SetToBasicLatin runs on the configured reference even when that setting is
                    // empty or null.
                    header.CedentePrestatore.RiferimentoAmministrazione = SetToBasicLatin(par.Cedente_RifAmministrazione);
                }

                // rappresentante Fiscale per tutto
                if (objIn.FatturaElettronicaHeader != null && objIn.FatturaElettronicaHeader.RappresentanteFiscale != null && objIn.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici != null && objIn.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA != null)
                {
                    // The representative is built from the input only when it has a VAT id.
                    // Without IdFiscaleIVA the whole input representative is skipped.
                    header.RappresentanteFiscale = new FattElettr_1_2_1.RappresentanteFiscaleType();
                    header.RappresentanteFiscale.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiRappresentanteType();
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                    // Country and code are copied without checks.
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese = objIn.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice = objIn.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                    header.RappresentanteFiscale.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                    // Only the first registry item is passed, as the company name, whatever kind
                    // that item is. Nome, Cognome, Titolo and CodEORI are not carried over.
                    if (!CreazioneAnagraficaType(objIn.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica.Items[0], null, null, null, null, ref header.RappresentanteFiscale.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                    {
                        // Anagrafica and its Items are read without null checks. A representative
                        // whose registry is missing or has no items sends control to the catch.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoRappresentFiscale_, sNomeProprieta);
                    }
                }

                // Runs after the input-based block. When enabled and the supplier came from par,
                // the configured representative replaces any representative built from the input.
                if (par.Rappresent_Presente.Value && bDatiParametrizzabili)
                {
                    // This replaces the whole representative object, so nothing from the
                    // input-based one survives. Any registry error recorded for that one still
                    // stays in sErrore.
                    header.RappresentanteFiscale = new FattElettr_1_2_1.RappresentanteFiscaleType();
                    header.RappresentanteFiscale.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiRappresentanteType();
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Rappresent_IdPaese;
                    header.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Rappresent_IdCodice;
                    // Unlike the input path, the par path also sets CodiceFiscale, which is copied
                    // unchecked.
                    header.RappresentanteFiscale.DatiAnagrafici.CodiceFiscale = par.Rappresent_CodiceFiscale;
                    header.RappresentanteFiscale.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                    // All five registry parts come from par here, whereas the input path passes
                    // only the first item.
                    if (!CreazioneAnagraficaType(par.Rappresent_Denominazione, par.Rappresent_Nome, par.Rappresent_Cognome, par.Rappresent_Titolo, par.Rappresent_CodEori, ref header.RappresentanteFiscale.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoRappresentFiscale_, sNomeProprieta);
                    }
                }

                // header cessionario
                header.CessionarioCommittente = new FattElettr_1_2_1.CessionarioCommittenteType();
                // The customer section is taken from the input only. A null customer, registry or
                // address raises an exception that the catch converts into a false return.
                FattElettrScambio.CessionarioCommittenteType cessionario = objIn.FatturaElettronicaHeader.CessionarioCommittente;

                // cessionario is used directly from here on. Its DatiAnagrafici, Anagrafica and
                // Sede must all exist, or the catch is reached.
                header.CessionarioCommittente.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiCessionarioType();
                // At least one of VAT id or fiscal code is required. The error is recorded, but
                // the conversion goes on so that later errors are collected too.
                if (cessionario.DatiAnagrafici.IdFiscaleIVA == null && cessionario.DatiAnagrafici.CodiceFiscale == null)
                {
                    // The check tests for null only. An empty CodiceFiscale string with no VAT id
                    // therefore passes it.
                    sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_Cessionario_DatiAnagrafici__CFeIdFiscaleIvaMA);
                }
                if (cessionario.DatiAnagrafici.IdFiscaleIVA != null)
                {
                    // The output VAT id object is created whenever the input has one, even if both
                    // of its parts are empty.
                    header.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                    if (string.IsNullOrEmpty(cessionario.DatiAnagrafici.IdFiscaleIVA.IdPaese))
                    {
                        // A missing country adds an error, and the country is left unset in the
                        // output.
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_Cessionario_DatiAnagrafici__IdFiscale_IdPaeseMA);
                    }
                    else
                    {
                        header.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = cessionario.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                    }
                    // IdCodice is copied even when IdPaese is missing.
                    header.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = cessionario.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                }
                // The fiscal code is copied whether or not it is null, and without
                // SetToBasicLatin.
                header.CessionarioCommittente.DatiAnagrafici.CodiceFiscale = cessionario.DatiAnagrafici.CodiceFiscale;

                header.CessionarioCommittente.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                // The cast between the two choice enums relies on their members having the same
                // underlying values in the same order.
                header.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = new FattElettr_1_2_1.ItemsChoiceType3[cessionario.DatiAnagrafici.Anagrafica.ItemsElementName.Length];
                // Both output arrays take their lengths from their own input arrays. Example:
                // three items and three kinds give three of each. Two items and three kinds leave
                // the third output kind at its enum default.
                header.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = new string[cessionario.DatiAnagrafici.Anagrafica.Items.Length];
                // The loop runs over Items, so ItemsElementName is expected to be at least as
                // long. The two arrays are parallel.
                for (int nCount = 0; nCount < cessionario.DatiAnagrafici.Anagrafica.Items.Length; nCount++)
                {
                    // A numeric cast raises no error for a value that has no name in
                    // ItemsChoiceType3. Such a value is written unchanged.
                    header.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] = (FattElettr_1_2_1.ItemsChoiceType3)cessionario.DatiAnagrafici.Anagrafica.ItemsElementName[nCount];
                    // The item strings are copied raw, without SetToBasicLatin.
                    header.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items[nCount] = cessionario.DatiAnagrafici.Anagrafica.Items[nCount];
                }

                if (!string.IsNullOrEmpty(cessionario.DatiAnagrafici.Anagrafica.Titolo))
                {
                    // The title is trimmed before SetToBasicLatin. A title that is only blanks
                    // still passes the non-empty check.
                    header.CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo = SetToBasicLatin(cessionario.DatiAnagrafici.Anagrafica.Titolo.Trim());
                }
                // CodEORI is copied raw, while Titolo above is trimmed first.
                header.CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI = cessionario.DatiAnagrafici.Anagrafica.CodEORI;

                // All six address fields, Provincia included, are copied without checks, unlike
                // the supplier address, which checks or filters its fields.
                header.CessionarioCommittente.Sede = new FattElettr_1_2_1.IndirizzoType();
                header.CessionarioCommittente.Sede.Indirizzo = cessionario.Sede.Indirizzo;
                header.CessionarioCommittente.Sede.NumeroCivico = cessionario.Sede.NumeroCivico;
                header.CessionarioCommittente.Sede.CAP = cessionario.Sede.CAP;
                header.CessionarioCommittente.Sede.Comune = cessionario.Sede.Comune;
                header.CessionarioCommittente.Sede.Provincia = cessionario.Sede.Provincia;
                header.CessionarioCommittente.Sede.Nazione = cessionario.Sede.Nazione;

                // The stable organisation is optional. When present it is copied field by field
                // without checks.
                if (cessionario.StabileOrganizzazione != null)
                {
                    header.CessionarioCommittente.StabileOrganizzazione = new FattElettr_1_2_1.IndirizzoType();
                    header.CessionarioCommittente.StabileOrganizzazione.Indirizzo = cessionario.StabileOrganizzazione.Indirizzo;
                    header.CessionarioCommittente.StabileOrganizzazione.NumeroCivico = cessionario.StabileOrganizzazione.NumeroCivico;
                    header.CessionarioCommittente.StabileOrganizzazione.CAP = cessionario.StabileOrganizzazione.CAP;
                    header.CessionarioCommittente.StabileOrganizzazione.Comune = cessionario.StabileOrganizzazione.Comune;
                    header.CessionarioCommittente.StabileOrganizzazione.Provincia = cessionario.StabileOrganizzazione.Provincia;
                    header.CessionarioCommittente.StabileOrganizzazione.Nazione = cessionario.StabileOrganizzazione.Nazione;
                }

                // When present, the customer's representative needs non-null Items and
                // ItemsElementName, since both lengths are read unconditionally.
                if (cessionario.RappresentanteFiscale != null)
                {
                    header.CessionarioCommittente.RappresentanteFiscale = new FattElettr_1_2_1.RappresentanteFiscaleCessionarioType();
                    if (cessionario.RappresentanteFiscale.IdFiscaleIVA != null)
                    {
                        // The VAT id is optional inside the representative. When it is missing,
                        // only the registry arrays are copied.
                        header.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                        header.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese = cessionario.RappresentanteFiscale.IdFiscaleIVA.IdPaese;
                        header.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice = cessionario.RappresentanteFiscale.IdFiscaleIVA.IdCodice;
                    }
                    // Same parallel-array copy and enum cast as the customer registry, here into
                    // ItemsChoiceType4.
                    header.CessionarioCommittente.RappresentanteFiscale.ItemsElementName = new FattElettr_1_2_1.ItemsChoiceType4[cessionario.RappresentanteFiscale.ItemsElementName.Length];
                    header.CessionarioCommittente.RappresentanteFiscale.Items = new string[cessionario.RappresentanteFiscale.Items.Length];
                    for (int nCount = 0; nCount < cessionario.RappresentanteFiscale.Items.Length; nCount++)
                    {
                        header.CessionarioCommittente.RappresentanteFiscale.ItemsElementName[nCount] = (FattElettr_1_2_1.ItemsChoiceType4)cessionario.RappresentanteFiscale.ItemsElementName[nCount];
                        header.CessionarioCommittente.RappresentanteFiscale.Items[nCount] = cessionario.RappresentanteFiscale.Items[nCount];
                    }
                }

                // TERZO INTERMEDIARIO e soggetto emettitente
                if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente != null)
                {
                    // An input third party always wins over the Terzo_* settings, which are then
                    // not read at all.
                    header.TerzoIntermediarioOSoggettoEmittente = new FattElettr_1_2_1.TerzoIntermediarioSoggettoEmittenteType();
                    header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiTerzoIntermediarioType();

                    // IdFiscaleIVA is created only when the input carries a VAT id. With only a
                    // fiscal code it is left out.
                    if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                    }
                    if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        // Country and code are copied without checks.
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                    }

                    // An empty fiscal code leaves the output field unset.
                    if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale))
                    {
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale;
                    }

                    if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica != null)
                    {
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();

                        string sDenominazione = "";
                        string sNome = "";
                        string sCognome = "";
                        string sTitolo = "";
                        string sCodEORI = "";

                        // Same extraction of name parts as for the supplier. A missing kind array
                        // leaves all three parts empty, and the helper decides whether that is an
                        // error.
                        if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName != null)
                        {
                            for (int nCount = 0; nCount < objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName.Length; nCount++)
                            {
                                if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Denominazione)
                                {
                                    sDenominazione = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                                else if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Nome)
                                {
                                    sNome = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                                else if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[nCount] == FattElettrScambio.ItemsChoiceType.Cognome)
                                {
                                    sCognome = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[nCount];
                                }
                            }
                        }
                        sTitolo = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Titolo;
                        sCodEORI = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.CodEORI;
                        // A failure uses the errFE_ErroreFormatoTerzoIntermediario_ key with the
                        // property name set by the helper.
                        if (!CreazioneAnagraficaType(sDenominazione, sNome, sCognome, sTitolo, sCodEORI, ref header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoTerzoIntermediario_, sNomeProprieta);
                        }
                    }

                    // Values other than CC or TZ leave the enum at its default, while Specified is
                    // still set to true.
                    if (objIn.FatturaElettronicaHeader.SoggettoEmittenteSpecified)
                    {
                        header.SoggettoEmittenteSpecified = true;
                        if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.CC)
                        {
                            header.SoggettoEmittente = FattElettr_1_2_1.SoggettoEmittenteType.CC;
                        }
                        else if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.TZ)
                        {
                            header.SoggettoEmittente = FattElettr_1_2_1.SoggettoEmittenteType.TZ;
                        }
                    }
                    else
                    {
                        // Set explicitly to false. Without SoggettoEmittenteSpecified in the
                        // input, the SoggettoEmittente element is left out even though the third
                        // party is present.
                        header.SoggettoEmittenteSpecified = false;
                    }
                }
                else if (par.Terzo_Presente.Value)
                {
                    // Reached only when the input has no third party and Terzo_Presente is true.
                    // This branch does not test bDatiParametrizzabili, so a configured third party
                    // is added even when the supplier came from the input.
                    header.TerzoIntermediarioOSoggettoEmittente = new FattElettr_1_2_1.TerzoIntermediarioSoggettoEmittenteType();
                    header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = new FattElettr_1_2_1.DatiAnagraficiTerzoIntermediarioType();
                    // The VAT id is optional as a whole. Once either part is configured, both
                    // become mandatory.
                    if (!string.IsNullOrEmpty(par.Terzo_IdPaese) || !string.IsNullOrEmpty(par.Terzo_IdCodice))
                    {
                        // Example: only Terzo_IdPaese set gives an IdFiscaleIVA holding the
                        // country and one error for the missing code. Both empty skips the VAT id
                        // with no error.
                        header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();

                        if (string.IsNullOrEmpty(par.Terzo_IdPaese))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TerzoIntermediarioSenzaIdPaese);
                        }
                        else
                        {
                            header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Terzo_IdPaese;
                        }

                        if (string.IsNullOrEmpty(par.Terzo_IdCodice))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TerzoIntermediarioSenzaIdCodice);
                        }
                        else
                        {
                            header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Terzo_IdCodice;
                        }
                    }
                    // The fiscal code is copied even when empty or null.
                    header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = par.Terzo_CodiceFiscale;
                    header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                    // All five registry parts come from par, as for the configured supplier and
                    // representative.
                    if (!CreazioneAnagraficaType(par.Terzo_Denominazione, par.Terzo_Nome, par.Terzo_Cognome, par.Terzo_Titolo, par.Terzo_CodEori, ref header.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreFormatoTerzoIntermediario_, sNomeProprieta);
                    }
                    // A configured third party is marked with issuer type TZ. This branch has no
                    // setting that chooses CC.
                    header.SoggettoEmittenteSpecified = true;
                    header.SoggettoEmittente = FattElettr_1_2_1.SoggettoEmittenteType.TZ;
                }

                // The header is attached before the body is built, so a later failure still leaves
                // it on objOut.
                objOut.FatturaElettronicaHeader = header;

                // The body is built separately and attached to objOut only after the attachments
                // are processed. FatturaElettronicaBody and its first element are read without
                // checks, so an empty body array sends control to the catch.
                FattElettr_1_2_1.FatturaElettronicaBodyType body = new FattElettr_1_2_1.FatturaElettronicaBodyType();
                body.DatiGenerali = new FattElettr_1_2_1.DatiGeneraliType();

                // Only the first input body is converted, and the output always holds exactly one
                // body. Any further input bodies are dropped.
                FattElettrScambio.DatiGeneraliType datiGeneraliIn = objIn.FatturaElettronicaBody[0].DatiGenerali;

                // ‚Ä¶ dati generali documento
                body.DatiGenerali.DatiGeneraliDocumento = new FattElettr_1_2_1.DatiGeneraliDocumentoType();

                // The TD01 start value is a placeholder, kept only when conversion succeeds. On
                // failure TipoDocumento keeps the type's default and an error is recorded.
                FattElettr_1_2_1.TipoDocumentoType enumTipoDocumento = FattElettr_1_2_1.TipoDocumentoType.TD01;
                // TipoDocumento reports the failing property name through sNomeProprieta, and that
                // name goes into the message.
                if (!TipoDocumento(datiGeneraliIn.DatiGeneraliDocumento.TipoDocumento, ref enumTipoDocumento, ref sNomeProprieta))
                {
                    sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TipoDocumentoErrato_, sNomeProprieta);
                }
                else
                {
                    body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = enumTipoDocumento;
                }
                // Currency, date and number are copied unchecked.
                body.DatiGenerali.DatiGeneraliDocumento.Divisa = datiGeneraliIn.DatiGeneraliDocumento.Divisa;
                // The date is copied as given, with no check against the other dates in the
                // document.
                body.DatiGenerali.DatiGeneraliDocumento.Data = datiGeneraliIn.DatiGeneraliDocumento.Data;
                body.DatiGenerali.DatiGeneraliDocumento.Numero = datiGeneraliIn.DatiGeneraliDocumento.Numero;

                // ¬ß dati ritenuta
                if (datiGeneraliIn.DatiGeneraliDocumento.DatiRitenuta != null)
                {
                    // The input has a single withholding block, and it is wrapped into a
                    // one-element array.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta = new FattElettr_1_2_1.DatiRitenutaType[1];
                    // The single entry is created before TipoRitenuta is converted. A failed
                    // conversion therefore still leaves it in the array, with the type at its
                    // default.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta[0] = new FattElettr_1_2_1.DatiRitenutaType();

                    FattElettr_1_2_1.TipoRitenutaType enumTipoRitenuta = FattElettr_1_2_1.TipoRitenutaType.RT01;
                    if (!TipoRitenuta(datiGeneraliIn.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta, ref enumTipoRitenuta, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TipoRitenutaErrato_, sNomeProprieta);
                    }
                    else
                    {
                        body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta[0].TipoRitenuta = enumTipoRitenuta;
                    }
                    // Amount and rate both pass through the 2-decimal formatter. Nothing checks
                    // the amount against the rate.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta[0].ImportoRitenuta = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta, 2);
                    body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta[0].AliquotaRitenuta = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta, 2);

                    // A is a placeholder. As with TipoRitenuta, a failed conversion keeps the
                    // output default and adds its own message.
                    FattElettr_1_2_1.CausalePagamentoType enumCausalePagamento = FattElettr_1_2_1.CausalePagamentoType.A;
                    if (!CausalePagamento(datiGeneraliIn.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento, ref enumCausalePagamento, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CausalePagamentoErrato_, sNomeProprieta);
                    }
                    else
                    {
                        body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta[0].CausalePagamento = enumCausalePagamento;
                    }
                }

                // ‚Ä¢Bollo
                if (datiGeneraliIn.DatiGeneraliDocumento.DatiBollo != null && datiGeneraliIn.DatiGeneraliDocumento.DatiBollo.ImportoBollo != 0)
                {
                    // The stamp block needs both a DatiBollo and a non-zero ImportoBollo. Example:
                    // ImportoBollo 0 omits the stamp entirely, and 2 gives a block with the
                    // formatted amount. Any non-zero value, negative included, passes.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiBollo = new FattElettr_1_2_1.DatiBolloType();
                    // BolloVirtuale is set to SI whenever the block is written, and no input field
                    // chooses it.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale = FattElettr_1_2_1.BolloVirtualeType.SI;
                    body.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiBollo.ImportoBollo, 2);
                    body.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBolloSpecified = true;
                }

                // ‚Äù dati cassa previdenziale
                if (datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale != null)
                {
                    // Every welfare fund entry is converted. A failing TipoCassa or Natura leaves
                    // that field at its default and adds an error.
                    body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale = new FattElettr_1_2_1.DatiCassaPrevidenzialeType[datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length];
                    // Output and input arrays have equal lengths and the same order, so output
                    // entry n always converts input entry n.
                    for (int nCount = 0; nCount < datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length; nCount++)
                    {
                        body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount] = new FattElettr_1_2_1.DatiCassaPrevidenzialeType();
                        FattElettr_1_2_1.TipoCassaType enumTipoCassa = FattElettr_1_2_1.TipoCassaType.TC01;
                        if (!TipoCassaPrevidenziale(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].TipoCassa, ref enumTipoCassa, ref sNomeProprieta))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_TipoCassaErrato_, sNomeProprieta);
                        }
                        else
                        {
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].TipoCassa = enumTipoCassa;
                        }
                        // Amounts and rates use 2 decimals here. Quantities and unit prices
                        // further down use 8.
                        body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].AlCassa = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].AlCassa, 2);
                        body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImportoContributoCassa = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImportoContributoCassa, 2);
                        if (datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImponibileCassaSpecified)
                        {
                            // ImponibileCassa is emitted only with its Specified flag, whereas
                            // AlCassa, ImportoContributoCassa and AliquotaIVA are always written.
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImponibileCassaSpecified = true;
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImponibileCassa = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].ImponibileCassa, 2);
                        }
                        body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].AliquotaIVA, 2);
                        if (datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].RitenutaSpecified)
                        {
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].RitenutaSpecified = true;
                            // This is a numeric cast between the two Ritenuta enums. A value with
                            // no matching name passes through without an error.
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].Ritenuta = (FattElettr_1_2_1.RitenutaType)datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].Ritenuta;
                        }
                        if (datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].Natura != null)
                        {
                            // NaturaSpecified is set before conversion. If conversion fails, the
                            // entry carries the default value, but the method then returns false
                            // anyway.
                            body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].NaturaSpecified = true;
                            FattElettr_1_2_1.NaturaType enumNatura = FattElettr_1_2_1.NaturaType.N1;
                            if (!Natura(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].Natura, ref enumNatura, ref sNomeProprieta))
                            {
                                sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_NaturaErrato_, sNomeProprieta);
                            }
                            else
                            {
                                body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].Natura = enumNatura;
                            }
                        }
                        // SetToBasicLatin is applied even when the reference is null.
                        body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].RiferimentoAmministrazione = SetToBasicLatin(datiGeneraliIn.DatiGeneraliDocumento.DatiCassaPrevidenziale[nCount].RiferimentoAmministrazione);
                    }
                }

                // ¨ sconto maggiorazione
                if (datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione != null)
                {
                    // The document-level discount list keeps the input's length and order.
                    body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione = new FattElettr_1_2_1.ScontoMaggiorazioneType[datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione.Length];
                    // Percentuale and Importo are independent. Either, both or neither may be
                    // emitted, according to their Specified flags.
                    for (int nCount = 0; nCount < datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione.Length; nCount++)
                    {
                        body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount] = new FattElettr_1_2_1.ScontoMaggiorazioneType();
                        // Tipo is cast numerically, with no conversion helper and no error path.
                        body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Tipo = (FattElettr_1_2_1.TipoScontoMaggiorazioneType)datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Tipo;
                        if (datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].PercentualeSpecified)
                        {
                            body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].PercentualeSpecified = true;
                            body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Percentuale = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Percentuale, 2);
                        }
                        if (datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].ImportoSpecified)
                        {
                            body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].ImportoSpecified = true;
                            body.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Importo = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.ScontoMaggiorazione[nCount].Importo, 2);
                        }
                    }
                }

                // ´ ImportoTotaleDocumento
                if (datiGeneraliIn.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified)
                {
                    body.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified = true;
                    // The total is copied as the input states it and is not recomputed from the
                    // lines or the summaries.
                    body.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.ImportoTotaleDocumento, 2);
                }

                // µ Arrotondamento
                if (datiGeneraliIn.DatiGeneraliDocumento.ArrotondamentoSpecified)
                {
                    body.DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified = true;
                    // Document rounding is written with 2 decimals and only when its Specified
                    // flag is set.
                    body.DatiGenerali.DatiGeneraliDocumento.Arrotondamento = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiGeneraliDocumento.Arrotondamento, 2);
                }

                // ¶ causale
                body.DatiGenerali.DatiGeneraliDocumento.Causale = datiGeneraliIn.DatiGeneraliDocumento.Causale;

                // ¢ Art 73
                if (datiGeneraliIn.DatiGeneraliDocumento.Art73Specified)
                {
                    // Art73 is cast numerically and emitted only with its Specified flag.
                    body.DatiGenerali.DatiGeneraliDocumento.Art73Specified = true;
                    body.DatiGenerali.DatiGeneraliDocumento.Art73 = (FattElettr_1_2_1.Art73Type)datiGeneraliIn.DatiGeneraliDocumento.Art73;
                }

                // ∑ DatiOrdineAcquisto
                if (datiGeneraliIn.DatiOrdineAcquisto != null)
                {
                    // The helper result is assigned even when it failed. Whatever it produced,
                    // possibly null, goes into the output alongside the error.
                    FattElettr_1_2_1.DatiDocumentiCorrelatiType[] datiOrdiAcq = null;
                    // The same helper handles the five related-document lists in this part of the
                    // code, each with its own error key. A change to it affects purchase orders,
                    // contracts, agreements, receipts and linked invoices together.
                    if (!CreazioneDocumentiCorrelati(datiGeneraliIn.DatiOrdineAcquisto, ref datiOrdiAcq, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreCreazioneDocumentiCorrelati_, sNomeProprieta);
                    }
                    body.DatiGenerali.DatiOrdineAcquisto = datiOrdiAcq;
                }

                // ‚ DatiContratto
                if (datiGeneraliIn.DatiContratto != null)
                {
                    FattElettr_1_2_1.DatiDocumentiCorrelatiType[] datiContratto = null;
                    // Contracts follow the same pattern: convert through ref, record the error,
                    // then assign the result regardless.
                    if (!CreazioneDocumentiCorrelati(datiGeneraliIn.DatiContratto, ref datiContratto, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreCreazioneDatiContratto_, sNomeProprieta);
                    }
                    body.DatiGenerali.DatiContratto = datiContratto;
                }

                // ° DatiConvenzione
                if (datiGeneraliIn.DatiConvenzione != null)
                {
                    FattElettr_1_2_1.DatiDocumentiCorrelatiType[] datiConvenzione = null;
                    // Agreements use errFE_ErroreCreazioneDatiConvenzione_ and otherwise behave
                    // like the purchase orders.
                    if (!CreazioneDocumentiCorrelati(datiGeneraliIn.DatiConvenzione, ref datiConvenzione, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreCreazioneDatiConvenzione_, sNomeProprieta);
                    }
                    body.DatiGenerali.DatiConvenzione = datiConvenzione;
                }

                // ¬ DatiRicezione
                if (datiGeneraliIn.DatiRicezione != null)
                {
                    FattElettr_1_2_1.DatiDocumentiCorrelatiType[] datiRicezione = null;
                    // Receipts use errFE_ErroreCreazioneDatiRicezione_ and otherwise behave like
                    // the purchase orders.
                    if (!CreazioneDocumentiCorrelati(datiGeneraliIn.DatiRicezione, ref datiRicezione, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreCreazioneDatiRicezione_, sNomeProprieta);
                    }
                    body.DatiGenerali.DatiRicezione = datiRicezione;
                }

                // ‚Ä¶ DatiFattureCollegate
                if (datiGeneraliIn.DatiFattureCollegate != null)
                {
                    FattElettr_1_2_1.DatiDocumentiCorrelatiType[] datiFattureCollegate = null;
                    // Linked invoices use errFE_ErroreCreazioneDatiFattureCollegate_ and otherwise
                    // behave like the purchase orders.
                    if (!CreazioneDocumentiCorrelati(datiGeneraliIn.DatiFattureCollegate, ref datiFattureCollegate, ref sNomeProprieta))
                    {
                        sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ErroreCreazioneDatiFattureCollegate_, sNomeProprieta);
                    }
                    body.DatiGenerali.DatiFattureCollegate = datiFattureCollegate;
                }

                // DatiSAL
                if (datiGeneraliIn.DatiSAL != null)
                {
                    // Only RiferimentoFase exists per SAL entry.
                    body.DatiGenerali.DatiSAL = new FattElettr_1_2_1.DatiSALType[datiGeneraliIn.DatiSAL.Length];
                    // Entry count and order match the input, and each RiferimentoFase is copied
                    // unchanged.
                    for (int nCount = 0; nCount < datiGeneraliIn.DatiSAL.Length; nCount++)
                    {
                        body.DatiGenerali.DatiSAL[nCount] = new FattElettr_1_2_1.DatiSALType();
                        body.DatiGenerali.DatiSAL[nCount].RiferimentoFase = datiGeneraliIn.DatiSAL[nCount].RiferimentoFase;
                    }
                }

                // DatiDDT
                if (datiGeneraliIn.DatiDDT != null)
                {
                    body.DatiGenerali.DatiDDT = new FattElettr_1_2_1.DatiDDTType[datiGeneraliIn.DatiDDT.Length];
                    for (int nCount = 0; nCount < datiGeneraliIn.DatiDDT.Length; nCount++)
                    {
                        body.DatiGenerali.DatiDDT[nCount] = new FattElettr_1_2_1.DatiDDTType();
                        // NumeroDDT and DataDDT are copied without checks. A null line-reference
                        // list leaves the output list unset.
                        body.DatiGenerali.DatiDDT[nCount].NumeroDDT = datiGeneraliIn.DatiDDT[nCount].NumeroDDT;
                        body.DatiGenerali.DatiDDT[nCount].DataDDT = datiGeneraliIn.DatiDDT[nCount].DataDDT;
                        if (datiGeneraliIn.DatiDDT[nCount].RiferimentoNumeroLinea != null)
                        {
                            // Line references are copied element by element into a new array, so
                            // the output does not share the input array.
                            body.DatiGenerali.DatiDDT[nCount].RiferimentoNumeroLinea = new string[datiGeneraliIn.DatiDDT[nCount].RiferimentoNumeroLinea.Length];
                            // Each reference string is copied as is. References are not checked
                            // against the line numbers in DettaglioLinee.
                            for (int nCount2 = 0; nCount2 < datiGeneraliIn.DatiDDT[nCount].RiferimentoNumeroLinea.Length; nCount2++)
                            {
                                body.DatiGenerali.DatiDDT[nCount].RiferimentoNumeroLinea[nCount2] = datiGeneraliIn.DatiDDT[nCount].RiferimentoNumeroLinea[nCount2];
                            }
                        }
                    }
                }

                // dati trasporto
                if (datiGeneraliIn.DatiTrasporto != null)
                {
                    // The transport block exists in the output exactly when it exists in the
                    // input. Its scalar fields are copied raw.
                    body.DatiGenerali.DatiTrasporto = new FattElettr_1_2_1.DatiTrasportoType();
                    if (datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore != null)
                    {
                        // IdFiscaleIVA is read without a null check whenever the carrier is
                        // present. If it is missing, the exception path is taken.
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore = new FattElettr_1_2_1.DatiAnagraficiVettoreType();
                        // Country and code are copied without checks.
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA = new FattElettr_1_2_1.IdFiscaleType();
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese;
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice;
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale;
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica = new FattElettr_1_2_1.AnagraficaType();
                        // The carrier registry uses the same parallel-array copy and enum cast as
                        // the customer.
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = new FattElettr_1_2_1.ItemsChoiceType3[datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName.Length];
                        // The same length and enum-default rules as for the customer registry
                        // apply. The loop follows Items, so ItemsElementName must be at least as
                        // long.
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = new string[datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items.Length];
                        for (int nCount = 0; nCount < datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items.Length; nCount++)
                        {
                            body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName[nCount] = (FattElettr_1_2_1.ItemsChoiceType3)datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName[nCount];
                            body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items[nCount] = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items[nCount];
                        }
                        if (!string.IsNullOrEmpty(datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo))
                        {
                            body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo = SetToBasicLatin(datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo.Trim());
                        }

                        // CodEORI and NumeroLicenzaGuida are copied raw.
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI;
                        body.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida = datiGeneraliIn.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida;
                    }

                    // These five fields are copied without checks or conversion.
                    body.DatiGenerali.DatiTrasporto.MezzoTrasporto = datiGeneraliIn.DatiTrasporto.MezzoTrasporto;
                    body.DatiGenerali.DatiTrasporto.CausaleTrasporto = datiGeneraliIn.DatiTrasporto.CausaleTrasporto;
                    body.DatiGenerali.DatiTrasporto.NumeroColli = datiGeneraliIn.DatiTrasporto.NumeroColli;
                    body.DatiGenerali.DatiTrasporto.Descrizione = datiGeneraliIn.DatiTrasporto.Descrizione;
                    body.DatiGenerali.DatiTrasporto.UnitaMisuraPeso = datiGeneraliIn.DatiTrasporto.UnitaMisuraPeso;
                    if (datiGeneraliIn.DatiTrasporto.PesoLordoSpecified)
                    {
                        body.DatiGenerali.DatiTrasporto.PesoLordoSpecified = true;
                        // Both weights are written with 2 decimals and only when their Specified
                        // flags are set.
                        body.DatiGenerali.DatiTrasporto.PesoLordo = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiTrasporto.PesoLordo, 2);
                    }
                    if (datiGeneraliIn.DatiTrasporto.PesoNettoSpecified)
                    {
                        body.DatiGenerali.DatiTrasporto.PesoNettoSpecified = true;
                        body.DatiGenerali.DatiTrasporto.PesoNetto = FormattazioneDecimaliPuntoSepMigliaia(datiGeneraliIn.DatiTrasporto.PesoNetto, 2);
                    }
                    if (datiGeneraliIn.DatiTrasporto.DataOraRitiroSpecified)
                    {
                        body.DatiGenerali.DatiTrasporto.DataOraRitiroSpecified = true;
                        // Dates are copied together with their Specified flags, so a date absent
                        // from the input stays absent in the output.
                        body.DatiGenerali.DatiTrasporto.DataOraRitiro = datiGeneraliIn.DatiTrasporto.DataOraRitiro;
                    }
                    if (datiGeneraliIn.DatiTrasporto.DataInizioTrasportoSpecified)
                    {
                        body.DatiGenerali.DatiTrasporto.DataInizioTrasportoSpecified = true;
                        body.DatiGenerali.DatiTrasporto.DataInizioTrasporto = datiGeneraliIn.DatiTrasporto.DataInizioTrasporto;
                    }
                    // TipoResa is copied as is. The delivery address is created only when present.
                    body.DatiGenerali.DatiTrasporto.TipoResa = datiGeneraliIn.DatiTrasporto.TipoResa;
                    if (datiGeneraliIn.DatiTrasporto.IndirizzoResa != null)
                    {
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa = new FattElettr_1_2_1.IndirizzoType();
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo = datiGeneraliIn.DatiTrasporto.IndirizzoResa.Indirizzo;
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico = datiGeneraliIn.DatiTrasporto.IndirizzoResa.NumeroCivico;
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.CAP = datiGeneraliIn.DatiTrasporto.IndirizzoResa.CAP;
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.Comune = datiGeneraliIn.DatiTrasporto.IndirizzoResa.Comune;
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia = datiGeneraliIn.DatiTrasporto.IndirizzoResa.Provincia;
                        body.DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione = datiGeneraliIn.DatiTrasporto.IndirizzoResa.Nazione;
                    }
                    if (datiGeneraliIn.DatiTrasporto.DataOraConsegnaSpecified)
                    {
                        body.DatiGenerali.DatiTrasporto.DataOraConsegnaSpecified = true;
                        body.DatiGenerali.DatiTrasporto.DataOraConsegna = datiGeneraliIn.DatiTrasporto.DataOraConsegna;
                    }
                }

                // FATTURA PRINCIPALE
                if (datiGeneraliIn.FatturaPrincipale != null)
                {
                    // The main invoice reference is copied when present, without checks.
                    body.DatiGenerali.FatturaPrincipale = new FattElettr_1_2_1.FatturaPrincipaleType();
                    // Number and date are copied as given. Neither is checked against any other
                    // invoice.
                    body.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale = datiGeneraliIn.FatturaPrincipale.NumeroFatturaPrincipale;
                    body.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = datiGeneraliIn.FatturaPrincipale.DataFatturaPrincipale;
                }

                // ¬° dati beni e servizi
                body.DatiBeniServizi = new FattElettr_1_2_1.DatiBeniServiziType();
                // DettaglioLinee and DatiRiepilogo are read without null checks, so an input body
                // without them ends in the catch.
                FattElettrScambio.DatiBeniServiziType dateBeni = objIn.FatturaElettronicaBody[0].DatiBeniServizi;

                // DettaglioLinee
                body.DatiBeniServizi.DettaglioLinee = new FattElettr_1_2_1.DettaglioLineeType[dateBeni.DettaglioLinee.Length];
                // Each input line becomes one output line at the same index. A null DettaglioLinee
                // sends control to the catch.
                for (int nCount = 0; nCount < dateBeni.DettaglioLinee.Length; nCount++)
                {
                    body.DatiBeniServizi.DettaglioLinee[nCount] = new FattElettr_1_2_1.DettaglioLineeType();
                    // Line numbers are kept as given. They are not renumbered or checked for gaps
                    // or duplicates.
                    body.DatiBeniServizi.DettaglioLinee[nCount].NumeroLinea = dateBeni.DettaglioLinee[nCount].NumeroLinea;
                    if (dateBeni.DettaglioLinee[nCount].TipoCessionePrestazioneSpecified)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].TipoCessionePrestazioneSpecified = true;
                        // Numeric cast, emitted only when its Specified flag is set.
                        body.DatiBeniServizi.DettaglioLinee[nCount].TipoCessionePrestazione = (FattElettr_1_2_1.TipoCessionePrestazioneType)dateBeni.DettaglioLinee[nCount].TipoCessionePrestazione;
                    }

                    //CodiceArticolo
                    if (dateBeni.DettaglioLinee[nCount].CodiceArticolo != null)
                    {
                        // Article codes are copied pair by pair without checks. A null
                        // CodiceArticolo leaves the output list unset.
                        body.DatiBeniServizi.DettaglioLinee[nCount].CodiceArticolo = new FattElettr_1_2_1.CodiceArticoloType[dateBeni.DettaglioLinee[nCount].CodiceArticolo.Length];
                        for (int nCount2 = 0; nCount2 < dateBeni.DettaglioLinee[nCount].CodiceArticolo.Length; nCount2++)
                        {
                            body.DatiBeniServizi.DettaglioLinee[nCount].CodiceArticolo[nCount2] = new FattElettr_1_2_1.CodiceArticoloType();
                            body.DatiBeniServizi.DettaglioLinee[nCount].CodiceArticolo[nCount2].CodiceTipo = dateBeni.DettaglioLinee[nCount].CodiceArticolo[nCount2].CodiceTipo;
                            body.DatiBeniServizi.DettaglioLinee[nCount].CodiceArticolo[nCount2].CodiceValore = dateBeni.DettaglioLinee[nCount].CodiceArticolo[nCount2].CodiceValore;
                        }
                    }
                    // Descrizione is copied raw, without SetToBasicLatin.
                    body.DatiBeniServizi.DettaglioLinee[nCount].Descrizione = dateBeni.DettaglioLinee[nCount].Descrizione;
                    if (dateBeni.DettaglioLinee[nCount].QuantitaSpecified)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].QuantitaSpecified = true;
                        // Quantity, unit price, line total, line discount amount and numeric
                        // references use 8 decimals. VAT rate and discount percentage use 2.
                        body.DatiBeniServizi.DettaglioLinee[nCount].Quantita = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].Quantita, 8);
                    }
                    // The unit of measure is copied raw, even when Quantita is not specified.
                    body.DatiBeniServizi.DettaglioLinee[nCount].UnitaMisura = dateBeni.DettaglioLinee[nCount].UnitaMisura;
                    if (dateBeni.DettaglioLinee[nCount].DataInizioPeriodoSpecified)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].DataInizioPeriodoSpecified = true;
                        // Period start and end are copied independently. No check requires the end
                        // to follow the start.
                        body.DatiBeniServizi.DettaglioLinee[nCount].DataInizioPeriodo = dateBeni.DettaglioLinee[nCount].DataInizioPeriodo;
                    }
                    if (dateBeni.DettaglioLinee[nCount].DataFinePeriodoSpecified)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].DataFinePeriodoSpecified = true;
                        body.DatiBeniServizi.DettaglioLinee[nCount].DataFinePeriodo = dateBeni.DettaglioLinee[nCount].DataFinePeriodo;
                    }
                    // PrezzoUnitario is always emitted. Quantita only when specified.
                    body.DatiBeniServizi.DettaglioLinee[nCount].PrezzoUnitario = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].PrezzoUnitario, 8);

                    // scontoMaggiorazione
                    if (dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione != null)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione = new FattElettr_1_2_1.ScontoMaggiorazioneType[dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione.Length];
                        for (int nCount2 = 0; nCount2 < dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione.Length; nCount2++)
                        {
                            body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2] = new FattElettr_1_2_1.ScontoMaggiorazioneType();
                            // Numeric cast of the discount type, with no error path.
                            body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Tipo = (FattElettr_1_2_1.TipoScontoMaggiorazioneType)dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Tipo;
                            if (dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].PercentualeSpecified)
                            {
                                body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].PercentualeSpecified = true;
                                body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Percentuale = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Percentuale, 2);
                            }
                            if (dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].ImportoSpecified)
                            {
                                body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].ImportoSpecified = true;
                                // At line level the discount amount keeps 8 decimals, while the
                                // document-level discount above uses 2.
                                body.DatiBeniServizi.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Importo = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].ScontoMaggiorazione[nCount2].Importo, 8);
                            }
                        }
                    }

                    // PrezzoTotale is copied as stated. It is not recomputed from quantity, unit
                    // price and discounts.
                    body.DatiBeniServizi.DettaglioLinee[nCount].PrezzoTotale = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].PrezzoTotale, 8);
                    // AliquotaIVA is written on every line with 2 decimals, even when Natura is
                    // set.
                    body.DatiBeniServizi.DettaglioLinee[nCount].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].AliquotaIVA, 2);
                    if (dateBeni.DettaglioLinee[nCount].RitenutaSpecified)
                    {
                        body.DatiBeniServizi.DettaglioLinee[nCount].RitenutaSpecified = true;
                        body.DatiBeniServizi.DettaglioLinee[nCount].Ritenuta = (FattElettr_1_2_1.RitenutaType)dateBeni.DettaglioLinee[nCount].Ritenuta;
                    }
                    // A line Natura that does not convert adds a line-specific error, distinct
                    // from the summary and welfare fund ones.
                    if (dateBeni.DettaglioLinee[nCount].Natura != null)
                    {
                        // NaturaSpecified is set before the conversion, as in the welfare fund
                        // block.
                        body.DatiBeniServizi.DettaglioLinee[nCount].NaturaSpecified = true;
                        FattElettr_1_2_1.NaturaType enumNatura = FattElettr_1_2_1.NaturaType.N1;
                        if (!Natura(dateBeni.DettaglioLinee[nCount].Natura, ref enumNatura, ref sNomeProprieta))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_DettaglioLineeNaturaErrato_, sNomeProprieta);
                        }
                        else
                        {
                            body.DatiBeniServizi.DettaglioLinee[nCount].Natura = enumNatura;
                        }
                    }
                    // SetToBasicLatin runs on each line's reference, null included.
                    body.DatiBeniServizi.DettaglioLinee[nCount].RiferimentoAmministrazione = SetToBasicLatin(dateBeni.DettaglioLinee[nCount].RiferimentoAmministrazione);

                    //  AltriDatiGestionali
                    if (dateBeni.DettaglioLinee[nCount].AltriDatiGestionali != null)
                    {
                        // The array keeps the input's length and order, one output entry per input
                        // entry.
                        body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali = new FattElettr_1_2_1.AltriDatiGestionaliType[dateBeni.DettaglioLinee[nCount].AltriDatiGestionali.Length];
                        for (int nCount2 = 0; nCount2 < dateBeni.DettaglioLinee[nCount].AltriDatiGestionali.Length; nCount2++)
                        {
                            body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2] = new FattElettr_1_2_1.AltriDatiGestionaliType();
                            // TipoDato and RiferimentoTesto are copied raw.
                            body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].TipoDato = dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].TipoDato;
                            body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoTesto = dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoTesto;
                            if (dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoNumeroSpecified)
                            {
                                body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoNumeroSpecified = true;
                                // RiferimentoNumero uses 8 decimals, like the other line
                                // quantities.
                                body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoNumero = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoNumero, 8);
                            }
                            if (dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoDataSpecified)
                            {
                                body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoDataSpecified = true;
                                body.DatiBeniServizi.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoData = dateBeni.DettaglioLinee[nCount].AltriDatiGestionali[nCount2].RiferimentoData;
                            }
                        }
                    }
                }

                // DatiRiepilogo
                body.DatiBeniServizi.DatiRiepilogo = new FattElettr_1_2_1.DatiRiepilogoType[dateBeni.DatiRiepilogo.Length];
                // Summary rows are copied one to one. Nothing is recomputed from the lines, so
                // totals stay as the input states them.
                for (int nCount = 0; nCount < dateBeni.DatiRiepilogo.Length; nCount++)
                {
                    // Each summary row maps to the output row at the same index. A null
                    // DatiRiepilogo sends control to the catch.
                    body.DatiBeniServizi.DatiRiepilogo[nCount] = new FattElettr_1_2_1.DatiRiepilogoType();
                    body.DatiBeniServizi.DatiRiepilogo[nCount].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DatiRiepilogo[nCount].AliquotaIVA, 2);
                    if (dateBeni.DatiRiepilogo[nCount].Natura != null)
                    {
                        body.DatiBeniServizi.DatiRiepilogo[nCount].NaturaSpecified = true;
                        FattElettr_1_2_1.NaturaType enumNatura = FattElettr_1_2_1.NaturaType.N1;
                        if (!Natura(dateBeni.DatiRiepilogo[nCount].Natura, ref enumNatura, ref sNomeProprieta))
                        {
                            // Summary rows use their own message key,
                            // errFE_RiepilogoNaturaErrato_.
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_RiepilogoNaturaErrato_, sNomeProprieta);
                        }
                        else
                        {
                            body.DatiBeniServizi.DatiRiepilogo[nCount].Natura = enumNatura;
                        }
                    }
                    if (dateBeni.DatiRiepilogo[nCount].SpeseAccessorieSpecified)
                    {
                        body.DatiBeniServizi.DatiRiepilogo[nCount].SpeseAccessorieSpecified = true;
                        // SpeseAccessorie is written with 2 decimals and only when specified.
                        body.DatiBeniServizi.DatiRiepilogo[nCount].SpeseAccessorie = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DatiRiepilogo[nCount].SpeseAccessorie, 2);
                    }
                    if (dateBeni.DatiRiepilogo[nCount].ArrotondamentoSpecified)
                    {
                        body.DatiBeniServizi.DatiRiepilogo[nCount].ArrotondamentoSpecified = true;
                        // Summary rounding keeps 8 decimals, while document rounding uses 2.
                        body.DatiBeniServizi.DatiRiepilogo[nCount].Arrotondamento = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DatiRiepilogo[nCount].Arrotondamento, 8);
                    }
                    // Taxable amount and tax both use 2 decimals and are not checked against each
                    // other or against AliquotaIVA. Example: a row stating 100 taxable at rate 22
                    // with tax 21 is copied as stated.
                    body.DatiBeniServizi.DatiRiepilogo[nCount].ImponibileImporto = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DatiRiepilogo[nCount].ImponibileImporto, 2);
                    body.DatiBeniServizi.DatiRiepilogo[nCount].Imposta = FormattazioneDecimaliPuntoSepMigliaia(dateBeni.DatiRiepilogo[nCount].Imposta, 2);
                    if (dateBeni.DatiRiepilogo[nCount].EsigibilitaIVASpecified)
                    {
                        body.DatiBeniServizi.DatiRiepilogo[nCount].EsigibilitaIVASpecified = true;
                        // Numeric cast, emitted only when its Specified flag is set.
                        body.DatiBeniServizi.DatiRiepilogo[nCount].EsigibilitaIVA = (FattElettr_1_2_1.EsigibilitaIVAType)dateBeni.DatiRiepilogo[nCount].EsigibilitaIVA;
                    }
                    // RiferimentoNormativo is copied raw, without SetToBasicLatin.
                    body.DatiBeniServizi.DatiRiepilogo[nCount].RiferimentoNormativo = dateBeni.DatiRiepilogo[nCount].RiferimentoNormativo;
                }

                // Vehicles, payments and attachments are all read from the first input body, like
                // the general data.
                FattElettrScambio.DatiVeicoliType datiVeicoliIn = objIn.FatturaElettronicaBody[0].DatiVeicoli;
                if (datiVeicoliIn != null)
                {
                    // Only Data and TotalePercorso exist for vehicles.
                    body.DatiVeicoli = new FattElettr_1_2_1.DatiVeicoliType();
                    // Data and TotalePercorso are copied raw.
                    body.DatiVeicoli.Data = datiVeicoliIn.Data;
                    body.DatiVeicoli.TotalePercorso = datiVeicoliIn.TotalePercorso;
                }

                FattElettrScambio.DatiPagamentoType[] datiPagamentoIn = objIn.FatturaElettronicaBody[0].DatiPagamento;
                if (datiPagamentoIn != null)
                {
                    // Payment blocks keep the input's count and order.
                    body.DatiPagamento = new FattElettr_1_2_1.DatiPagamentoType[datiPagamentoIn.Length];
                    for (int nCount = 0; nCount < datiPagamentoIn.Length; nCount++)
                    {
                        body.DatiPagamento[nCount] = new FattElettr_1_2_1.DatiPagamentoType();

                        // Each payment block converts its terms. A failure leaves the default and
                        // records an error, while the details are still copied.
                        FattElettr_1_2_1.CondizioniPagamentoType enumCondizioni = FattElettr_1_2_1.CondizioniPagamentoType.TP01;
                        // TP01 is a placeholder kept only on a successful conversion. On failure
                        // the output type's default remains.
                        if (!CondizioniPagamento(datiPagamentoIn[nCount].CondizioniPagamento, ref enumCondizioni, ref sNomeProprieta))
                        {
                            sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_CondizioniPagamentoErrato_, sNomeProprieta);
                        }
                        else
                        {
                            body.DatiPagamento[nCount].CondizioniPagamento = enumCondizioni;
                        }
                        if (datiPagamentoIn[nCount].DettaglioPagamento != null)
                        {
                            // Each detail keeps its position inside its payment block.
                            body.DatiPagamento[nCount].DettaglioPagamento = new FattElettr_1_2_1.DettaglioPagamentoType[datiPagamentoIn[nCount].DettaglioPagamento.Length];
                            for (int nCount2 = 0; nCount2 < datiPagamentoIn[nCount].DettaglioPagamento.Length; nCount2++)
                            {
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2] = new FattElettr_1_2_1.DettaglioPagamentoType();
                                // Beneficiario is copied raw.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].Beneficiario = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].Beneficiario;

                                // MP01 is a placeholder. On failure ModalitaPagamento keeps the
                                // output type's default, and an error is added for this detail
                                // alone.
                                FattElettr_1_2_1.ModalitaPagamentoType enumModalita = FattElettr_1_2_1.ModalitaPagamentoType.MP01;
                                if (!ModalitaPagamento(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].ModalitaPagamento, ref enumModalita, ref sNomeProprieta))
                                {
                                    sErrore += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(BusinessObject.Utilities.Utility.enumErrore.errFE_ModalitaPagamentoErrato_, sNomeProprieta);
                                }
                                else
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].ModalitaPagamento = enumModalita;
                                }
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataRiferimentoTerminiPagamentoSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataRiferimentoTerminiPagamentoSpecified = true;
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataRiferimentoTerminiPagamento = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataRiferimentoTerminiPagamento;
                                }
                                // GiorniTerminiPagamento is copied as given, with no Specified
                                // flag in this model.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].GiorniTerminiPagamento = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].GiorniTerminiPagamento;
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataScadenzaPagamentoSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataScadenzaPagamentoSpecified = true;
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataScadenzaPagamento = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataScadenzaPagamento;
                                }
                                // ImportoPagamento is written with 2 decimals. Nothing checks the
                                // payments' sum against the document total.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].ImportoPagamento = FormattazioneDecimaliPuntoSepMigliaia(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].ImportoPagamento, 2);
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].CodUfficioPostale = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].CodUfficioPostale;
                                // Payee names and tax code are copied raw. Only TitoloQuietanzante
                                // below is trimmed.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].CognomeQuietanzante = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].CognomeQuietanzante;
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].NomeQuietanzante = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].NomeQuietanzante;
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].CFQuietanzante = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].CFQuietanzante;
                                if (!string.IsNullOrEmpty(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].TitoloQuietanzante))
                                {
                                    // TitoloQuietanzante is trimmed and made Basic Latin. The
                                    // other payee names are copied raw.
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].TitoloQuietanzante = SetToBasicLatin(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].TitoloQuietanzante.Trim());
                                }
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].IstitutoFinanziario = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].IstitutoFinanziario;
                                // Bank coordinates are copied unchecked.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].IBAN = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].IBAN;
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].ABI = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].ABI;
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].CAB = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].CAB;
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].BIC = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].BIC;
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].ScontoPagamentoAnticipatoSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].ScontoPagamentoAnticipatoSpecified = true;
                                    // The early-payment discount and the late-payment penalty both
                                    // use 2 decimals and appear only with their Specified flags.
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].ScontoPagamentoAnticipato = FormattazioneDecimaliPuntoSepMigliaia(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].ScontoPagamentoAnticipato, 2);
                                }
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataLimitePagamentoAnticipatoSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataLimitePagamentoAnticipatoSpecified = true;
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataLimitePagamentoAnticipato = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataLimitePagamentoAnticipato;
                                }
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].PenalitaPagamentiRitardatiSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].PenalitaPagamentiRitardatiSpecified = true;
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].PenalitaPagamentiRitardati = FormattazioneDecimaliPuntoSepMigliaia(datiPagamentoIn[nCount].DettaglioPagamento[nCount2].PenalitaPagamentiRitardati, 2);
                                }
                                if (datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataDecorrenzaPenaleSpecified)
                                {
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataDecorrenzaPenaleSpecified = true;
                                    body.DatiPagamento[nCount].DettaglioPagamento[nCount2].DataDecorrenzaPenale = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].DataDecorrenzaPenale;
                                }
                                // CodicePagamento is copied raw.
                                body.DatiPagamento[nCount].DettaglioPagamento[nCount2].CodicePagamento = datiPagamentoIn[nCount].DettaglioPagamento[nCount2].CodicePagamento;
                            }
                        }
                    }
                }

                // Allegati
                FattElettrScambio.AllegatiType[] allegatiIn = objIn.FatturaElettronicaBody[0].Allegati;
                if (allegatiIn != null)
                {
                    // Attachment count and order match the input.
                    body.Allegati = new FattElettr_1_2_1.AllegatiType[allegatiIn.Length];
                    for (int nCount = 0; nCount < allegatiIn.Length; nCount++)
                    {
                        body.Allegati[nCount] = new FattElettr_1_2_1.AllegatiType();
                        // Name, compression, format and description are copied raw, without
                        // SetToBasicLatin.
                        body.Allegati[nCount].NomeAttachment = allegatiIn[nCount].NomeAttachment;
                        body.Allegati[nCount].AlgoritmoCompressione = allegatiIn[nCount].AlgoritmoCompressione;
                        body.Allegati[nCount].FormatoAttachment = allegatiIn[nCount].FormatoAttachment;
                        body.Allegati[nCount].DescrizioneAttachment = allegatiIn[nCount].DescrizioneAttachment;
                        // The attachment bytes are deep copied, so the output does not alias the
                        // input buffer. A null attachment raises an exception and ends in the
                        // catch.
                        body.Allegati[nCount].Attachment = new byte[allegatiIn[nCount].Attachment.Length];
                        Array.Copy(allegatiIn[nCount].Attachment, body.Allegati[nCount].Attachment, allegatiIn[nCount].Attachment.Length);
                    }
                }

                // The output always gets exactly one body, even though the input may hold more.
                objOut.FatturaElettronicaBody = new FattElettr_1_2_1.FatturaElettronicaBodyType[1];
                objOut.FatturaElettronicaBody[0] = body;

                // Success is decided only here, from the collected messages. Every error above is
                // accumulated rather than returned early, so one call reports all problems.
                if (!string.IsNullOrEmpty(sErrore))
                {
                    // strErrori is replaced, not appended to, and receives every collected message
                    // in the order the checks ran.
                    strErrori = sErrore;
                    return false;
                }
                else
                {
                    // strErrori is left untouched on success, so it keeps whatever the caller
                    // passed in.
                    return true;
                }
            }
            catch (Exception e)
            {
                // Any exception, including null input sections and null nullable flags, becomes a
                // false return with the full exception text. objOut may then be null or partly
                // built.
                strErrori = e.ToString();
                // The exception text replaces strErrori. Messages already collected in sErrore are
                // not included.
                return false;
            }
        }
	}
}

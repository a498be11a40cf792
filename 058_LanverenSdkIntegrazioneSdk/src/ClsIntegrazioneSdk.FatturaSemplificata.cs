/*
 * Converts a standard electronic invoice object (FattElettrScambio) into a simplified-format
 * invoice (FattElettr_Semplificata_1_0_1, transmission format FSM10) in a single pass over the
 * header and the first body. Header parts come from the input invoice when present, otherwise from
 * the ClsFE_Parametri fallback values, and several optional blocks (permanent establishment, REA
 * registration, fiscal representative) come only from the parameters. Validation problems do not
 * stop the conversion: each one appends a localized description to a private error string, and the
 * method returns false with that text once the output is fully built. Helper methods on the same
 * partial class map names and enum values, sharing a country/message string passed by ref. Any
 * exception is caught and reported as text.
 */
using FattElettr_Semplificata_1_0_1;
using FattElettrScambio;
using log4net;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using System;
using System.Xml.Serialization;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.Sdk.IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Builds objOut from objIn and par and returns true only when no validation message was
        /// collected. On false, strErrori holds either the concatenated descriptions or the
        /// exception text. objOut is usually still set on false: it is created at the start, and
        /// any exception raised after that leaves it partly filled. strErrori is ref, not out, so
        /// the caller's value stays untouched when the method returns true. The method reads only
        /// objIn.FatturaElettronicaBody[0]; any further bodies are not converted.
        /// </summary>
        private bool CreazioneOggettoFatturazioneElettronicaSemplificataFSM10(FattElettrScambio.FatturaElettronicaType objIn, ClsFE_Parametri par, out FattElettr_Semplificata_1_0_1.FatturaElettronicaType objOut, ref string strErrori)
        {
            // An out parameter must be assigned on every path, including the catch block, so it is
            // cleared before anything can throw.
            objOut = null;
            #region Try
            try
            {
                // Starts as null. String += treats null as empty, so the first appended message
                // needs no special case, and at the end IsNullOrEmpty distinguishes "no errors"
                // from "some errors".
                String strErroriPrivate = null;
                // Shared by ref with each name, document-type and nature helper below, then passed
                // as the argument of the matching error description. It is never reset between
                // calls, so whatever value the last helper left is what the next message receives.
                String strPaese = "";
                objOut = new FattElettr_Semplificata_1_0_1.FatturaElettronicaType();
                // The version attribute and DatiTrasmissione.FormatoTrasmissione are both set to
                // FSM10, so the two always agree for documents produced here.
                objOut.versione = FattElettr_Semplificata_1_0_1.FormatoTrasmissioneType.FSM10;

                // header
                FattElettr_Semplificata_1_0_1.FatturaElettronicaHeaderType objFatturaElettronicaHeaderOut = new FattElettr_Semplificata_1_0_1.FatturaElettronicaHeaderType();
                objFatturaElettronicaHeaderOut.DatiTrasmissione = new FattElettr_Semplificata_1_0_1.DatiTrasmissioneType();
                // IdTrasmittente is allocated before the branch, so both the copy path and the
                // parameter path can assign its fields directly without checking for null.
                objFatturaElettronicaHeaderOut.DatiTrasmissione.IdTrasmittente = new FattElettr_Semplificata_1_0_1.IdFiscaleType();
                // When the input already carries transmission data it is copied as is, and no
                // mandatory-field checks run on it. Only when it is missing are the transmitter
                // and recipient rebuilt from par and the header's own fields, with a message for
                // each missing value.
                if (objIn.FatturaElettronicaHeader.DatiTrasmissione != null)
                {
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente != null)
                    {
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.IdTrasmittente.IdCodice = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice;
                        // On this path the country code is copied unchanged. The parameter path
                        // below upper-cases it.
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.IdTrasmittente.IdPaese = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese;
                    }
                    objFatturaElettronicaHeaderOut.DatiTrasmissione.FormatoTrasmissione = FattElettr_Semplificata_1_0_1.FormatoTrasmissioneType.FSM10;
                    objFatturaElettronicaHeaderOut.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario;
                    // The PEC address is written only when it is non-empty, so the optional
                    // PECDestinatario element stays absent for an empty string.
                    if (!String.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                    {
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;
                    }
                }
                else
                {
                    // Each mandatory parameter follows the same pattern: if it is empty, append
                    // the description for its error code and leave the output field unset;
                    // otherwise copy it.
                    if (String.IsNullOrEmpty(par.Tramisttente_IdCodice))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_CodiceTrasmittente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.IdTrasmittente.IdCodice = par.Tramisttente_IdCodice;
                    }
                    if (String.IsNullOrEmpty(par.Tramisttente_IdPaese))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_PaeseTrasmittente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.IdTrasmittente.IdPaese = par.Tramisttente_IdPaese.ToUpper();
                    }
                    // The recipient rule depends on the private-customer flag. A non-private
                    // customer must supply CodiceDestinatario. A private customer needs either
                    // CodiceDestinatario or a PEC address, and an error is raised only when both
                    // are empty.
                    if (!objIn.FatturaElettronicaHeader.ClientePrivato)
                    {

                        if (String.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario))
                        {
                            strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_CodDestinatario);
                        }
                        else
                        {
                            // FormatoTrasmissione is only assigned inside the successful branches.
                            // When the recipient check fails, the field keeps its type default.
                            objFatturaElettronicaHeaderOut.DatiTrasmissione.FormatoTrasmissione = FattElettr_Semplificata_1_0_1.FormatoTrasmissioneType.FSM10;
                            objFatturaElettronicaHeaderOut.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                        }
                    }
                    else if (String.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario) && String.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_CodDestCliPrivPECDaRimuovere);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.DatiTrasmissione.FormatoTrasmissione = FattElettr_Semplificata_1_0_1.FormatoTrasmissioneType.FSM10;
                        // For a private customer with a PEC address, the PEC wins even if a
                        // CodiceDestinatario was also given. The destination code is forced to the
                        // fixed "0000000" value and the PEC is carried in PECDestinatario. For
                        // example, a code of "ABC1234" plus a PEC produces "0000000" plus that
                        // PEC.
                        if (!String.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                        {
                            objFatturaElettronicaHeaderOut.DatiTrasmissione.CodiceDestinatario = "0000000";
                            objFatturaElettronicaHeaderOut.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;
                        }
                        else
                        {
                            objFatturaElettronicaHeaderOut.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                        }
                    }
                }

                // Cedente Prestatore
                objFatturaElettronicaHeaderOut.CedentePrestatore = new FattElettr_Semplificata_1_0_1.CedentePrestatoreType();
                // IdFiscaleIVA is created up front, so the parameter path can assign IdCodice and
                // IdPaese directly. On the input path it stays present but empty when the input
                // has no VAT id.
                objFatturaElettronicaHeaderOut.CedentePrestatore.IdFiscaleIVA = new FattElettr_Semplificata_1_0_1.IdFiscaleType();
                FattElettrScambio.CedentePrestatoreType CedentePrestatoreIn = objIn.FatturaElettronicaHeader.CedentePrestatore;
                // A supplier taken from the input only copies the fields that are present. A
                // supplier taken from parameters is validated field by field, and each missing
                // mandatory value adds a message.
                if (CedentePrestatoreIn != null)
                {
                    if (CedentePrestatoreIn.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IdFiscaleIVA.IdCodice = CedentePrestatoreIn.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                        // The country is upper-cased, for example "it" becomes "IT". A null
                        // IdPaese here would throw, and that exception would end up in the catch
                        // block.
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IdFiscaleIVA.IdPaese = CedentePrestatoreIn.DatiAnagrafici.IdFiscaleIVA.IdPaese.ToUpper();
                    }
                    if (!String.IsNullOrEmpty(CedentePrestatoreIn.DatiAnagrafici.CodiceFiscale))
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.CodiceFiscale = CedentePrestatoreIn.DatiAnagrafici.CodiceFiscale;
                    }
                    if (CedentePrestatoreIn.DatiAnagrafici.Anagrafica != null)
                    {
                        String strDenominazione = "";
                        String strNome = "";
                        String strCognome = "";
                        // ItemsElementName and Items are parallel arrays: element i of the first
                        // names the kind of value stored at Items[i]. The loop picks out the three
                        // kinds the helper needs. If a kind appears twice, the later one
                        // overwrites the earlier. For example, names [Nome, Cognome] with items
                        // ["A", "B"] give strNome "A", strCognome "B" and strDenominazione "".
                        if (CedentePrestatoreIn.DatiAnagrafici.Anagrafica.ItemsElementName != null)
                        {
                            FattElettrScambio.ItemsChoiceType[] elementiAnagrafica = CedentePrestatoreIn.DatiAnagrafici.Anagrafica.ItemsElementName;
                            for (Int32 indAnagrafica = 0; indAnagrafica < elementiAnagrafica.Length; indAnagrafica++)
                            {
                                if (elementiAnagrafica[indAnagrafica] == FattElettrScambio.ItemsChoiceType.Denominazione)
                                {
                                    strDenominazione = CedentePrestatoreIn.DatiAnagrafici.Anagrafica.Items[indAnagrafica];
                                }
                                else if (elementiAnagrafica[indAnagrafica] == FattElettrScambio.ItemsChoiceType.Nome)
                                {
                                    strNome = CedentePrestatoreIn.DatiAnagrafici.Anagrafica.Items[indAnagrafica];
                                }
                                else if (elementiAnagrafica[indAnagrafica] == FattElettrScambio.ItemsChoiceType.Cognome)
                                {
                                    strCognome = CedentePrestatoreIn.DatiAnagrafici.Anagrafica.Items[indAnagrafica];
                                }
                            }
                        }
                        // The helper receives the three strings, any of which may be "" when
                        // absent, and fills the output supplier by ref. On failure it leaves text
                        // in strPaese, which is then used in the error description.
                        if (!CreazioneAnagraficaTypeSemplificataCedente(strDenominazione, strNome, strCognome, ref objFatturaElettronicaHeaderOut.CedentePrestatore, ref strPaese))
                        {
                            strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_AnagraficaCedente, strPaese);
                        }
                    }
                    // RF01 is only an initial value needed for the ref argument. It reaches the
                    // output only if the conversion returns true and possibly overwrites it. The
                    // same pattern is used for SocioUnico, StatoLiquidazione, TipoDocumento and
                    // Natura below.
                    FattElettr_Semplificata_1_0_1.RegimeFiscaleType regimeFiscaleOut = FattElettr_Semplificata_1_0_1.RegimeFiscaleType.RF01;
                    // The source regime is an enum in the standard schema. Its member name is
                    // passed as text, so the mapping depends on the simplified schema offering a
                    // member the helper can match by name.
                    if (!ConvertStringToFormatoRegimeFiscaleTypeSemplificate(CedentePrestatoreIn.DatiAnagrafici.RegimeFiscale.ToString(), ref regimeFiscaleOut))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_RegimeFiscaleCedente, CedentePrestatoreIn.DatiAnagrafici.RegimeFiscale.ToString());
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.RegimeFiscale = regimeFiscaleOut;
                    }
                    // The registered office is copied field by field, and only non-empty strings
                    // are copied. Provincia is not taken on this path.
                    if (CedentePrestatoreIn.Sede != null)
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.Sede = new FattElettr_Semplificata_1_0_1.IndirizzoType();
                        if (!String.IsNullOrEmpty(CedentePrestatoreIn.Sede.Indirizzo))
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Indirizzo = CedentePrestatoreIn.Sede.Indirizzo;
                        }
                        if (!String.IsNullOrEmpty(CedentePrestatoreIn.Sede.NumeroCivico))
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.NumeroCivico = CedentePrestatoreIn.Sede.NumeroCivico;
                        }
                        if (!String.IsNullOrEmpty(CedentePrestatoreIn.Sede.CAP))
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.CAP = CedentePrestatoreIn.Sede.CAP;
                        }
                        if (!String.IsNullOrEmpty(CedentePrestatoreIn.Sede.Comune))
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Comune = CedentePrestatoreIn.Sede.Comune;
                        }
                        if (!String.IsNullOrEmpty(CedentePrestatoreIn.Sede.Nazione))
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Nazione = CedentePrestatoreIn.Sede.Nazione;
                        }
                    }
                }
                else
                {
                    // When the input has no supplier, the supplier identity and office come
                    // entirely from par. CodiceFiscale is optional. NumeroCivico and Provincia are
                    // copied without checks, even when null.
                    if (!CreazioneAnagraficaTypeSemplificataCedente(par.Cedente_Denominazione, par.Cedente_Nome, par.Cedente_Cognome, ref objFatturaElettronicaHeaderOut.CedentePrestatore, ref strPaese))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_AnagraficaCedente, strPaese);
                    }
                    if (String.IsNullOrEmpty(par.Cedente_IdCodice))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_IdCodiceCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IdFiscaleIVA.IdCodice = par.Cedente_IdCodice;
                    }
                    if (String.IsNullOrEmpty(par.Cedente_IdPaese))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_IdPaeseCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IdFiscaleIVA.IdPaese = par.Cedente_IdPaese.ToUpper();
                    }
                    if (!String.IsNullOrEmpty(par.Cedente_CodiceFiscale))
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.CodiceFiscale = par.Cedente_CodiceFiscale;
                    }
                    objFatturaElettronicaHeaderOut.CedentePrestatore.Sede = new FattElettr_Semplificata_1_0_1.IndirizzoType();
                    if (String.IsNullOrEmpty(par.Cedente_Indirizzo))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_IndirizzoCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Indirizzo = par.Cedente_Indirizzo;
                    }
                    objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.NumeroCivico = par.Cedente_NumeroCivico;
                    if (String.IsNullOrEmpty(par.Cedente_Cap))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_CapCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.CAP = par.Cedente_Cap;
                    }
                    if (String.IsNullOrEmpty(par.Cedente_Comune))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_ComuneCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Comune = par.Cedente_Comune;
                    }
                    objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Provincia = par.Cedente_Provincia;
                    if (String.IsNullOrEmpty(par.Cedente_Nazione))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_NazioneCedente);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.Sede.Nazione = par.Cedente_Nazione;
                    }
                }
                // Stabile organizzazione
                if (par.Cedente_Organiz_Presente.Value)
                {
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione = new FattElettr_Semplificata_1_0_1.IndirizzoType();
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.Indirizzo = par.Cedente_Organiz_Indirizzo;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.NumeroCivico = par.Cedente_Organiz_NumeroCivico;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.CAP = par.Cedente_Organiz_Cap;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.Comune = par.Cedente_Organiz_Comune;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.Provincia = par.Cedente_Organiz_Provincia;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.StabileOrganizzazione.Nazione = par.Cedente_Organiz_Nazione;
                }
                // Iscrizione REA
                if (par.Cedente_Rea_Presente.Value)
                {
                    objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA = new FattElettr_Semplificata_1_0_1.IscrizioneREAType();
                    objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.Ufficio = par.Cedente_Rea_Ufficio;
                    objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.NumeroREA = par.Cedente_Rea_Numero;
                    // XmlSerializer writes a value-type element only when its companion
                    // ...Specified flag is true. The capital is therefore emitted only when a
                    // value exists, formatted with 2 decimals by
                    // FormattazioneDecimaliPuntoSepMigliaia.
                    if (par.Cedente_Rea_Capitale.HasValue)
                    {
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.CapitaleSocialeSpecified = true;
                        objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.CapitaleSociale = FormattazioneDecimaliPuntoSepMigliaia(par.Cedente_Rea_Capitale, 2);
                    }
                    // SocioUnico is optional: an empty string skips it, and an unconvertible
                    // string produces an error message. StatoLiquidazione, by contrast, is
                    // mandatory whenever the REA block is present.
                    if (!String.IsNullOrEmpty(par.Cedente_Rea_SocioUnico))
                    {
                        FattElettr_Semplificata_1_0_1.SocioUnicoType socioUnicoOut = FattElettr_Semplificata_1_0_1.SocioUnicoType.SU;
                        if (!ConvertStringToFormatoSocioUnicoTypeSemplificata(par.Cedente_Rea_SocioUnico, ref socioUnicoOut))
                        {
                            strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_SocioUnicoCedente, par.Cedente_Rea_SocioUnico);
                        }
                        else
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.SocioUnicoSpecified = true;
                            objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.SocioUnico = socioUnicoOut;
                        }
                    }
                    // A missing liquidation state and an unconvertible one are reported with two
                    // different error codes, so a caller can tell them apart.
                    if (String.IsNullOrEmpty(par.Cedente_Rea_StatoLiquidazione))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_StatoLiquidazioneCedenteMancante);
                    }
                    else
                    {
                        FattElettr_Semplificata_1_0_1.StatoLiquidazioneType statoLiquidazioneOut = FattElettr_Semplificata_1_0_1.StatoLiquidazioneType.LN;
                        if (!ConvertStringToStatoLiquidazioneUnicoTypeSemplificata(par.Cedente_Rea_StatoLiquidazione, ref statoLiquidazioneOut))
                        {
                            strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_StatoLiquidazioneCedente, par.Cedente_Rea_StatoLiquidazione);
                        }
                        else
                        {
                            objFatturaElettronicaHeaderOut.CedentePrestatore.IscrizioneREA.StatoLiquidazione = statoLiquidazioneOut;
                        }
                    }
                }
                // Rappresentante fiscale
                if (par.Rappresent_Presente.Value)
                {
                    objFatturaElettronicaHeaderOut.CedentePrestatore.RappresentanteFiscale = new FattElettr_Semplificata_1_0_1.RappresentanteFiscaleType();
                    objFatturaElettronicaHeaderOut.CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA = new FattElettr_Semplificata_1_0_1.IdFiscaleType();
                    // The representative's country is upper-cased without a null check, so a
                    // missing Rappresent_IdPaese with the flag set ends in the catch block rather
                    // than in a validation message.
                    objFatturaElettronicaHeaderOut.CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdPaese = par.Rappresent_IdPaese.ToUpper();
                    objFatturaElettronicaHeaderOut.CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdCodice = par.Rappresent_IdCodice;
                    if (!CreazioneAnagraficaTypeSemplificataRappresentante(par.Rappresent_Denominazione, par.Rappresent_Nome, par.Rappresent_Cognome, ref objFatturaElettronicaHeaderOut.CedentePrestatore.RappresentanteFiscale, ref strPaese))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_AnagraficaRappresentante, strPaese);
                    }
                }

                // Cessionario Committente
                objFatturaElettronicaHeaderOut.CessionarioCommittente = new FattElettr_Semplificata_1_0_1.CessionarioCommittenteType();
                FattElettrScambio.CessionarioCommittenteType CessionarioCommittenteIn = objIn.FatturaElettronicaHeader.CessionarioCommittente;
                // The buyer must have at least one of VAT id or tax code. When both are missing, a
                // message is added but conversion continues, so any further problems are also
                // reported in the same run.
                if (CessionarioCommittenteIn.DatiAnagrafici.IdFiscaleIVA == null && CessionarioCommittenteIn.DatiAnagrafici.CodiceFiscale == null)
                {
                    strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_CessionarioCommittenteCodFiscIVAMancanti);
                }
                if (CessionarioCommittenteIn.DatiAnagrafici.IdFiscaleIVA != null)
                {
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali = new FattElettr_Semplificata_1_0_1.IdentificativiFiscaliType();
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA = new FattElettr_Semplificata_1_0_1.IdFiscaleType();
                    if (String.IsNullOrEmpty(CessionarioCommittenteIn.DatiAnagrafici.IdFiscaleIVA.IdPaese))
                    {
                        strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_IdPaeseCessioComm);
                    }
                    else
                    {
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese = CessionarioCommittenteIn.DatiAnagrafici.IdFiscaleIVA.IdPaese.ToUpper();
                    }
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice = CessionarioCommittenteIn.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                }
                // IdentificativiFiscali exists only if a VAT id was copied above. It is created
                // here so that CodiceFiscale always has a parent, even when it is null.
                if (objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali == null)
                {
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali = new FattElettr_Semplificata_1_0_1.IdentificativiFiscaliType();
                }
                objFatturaElettronicaHeaderOut.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale = CessionarioCommittenteIn.DatiAnagrafici.CodiceFiscale;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi = new FattElettr_Semplificata_1_0_1.AltriDatiIdentificativiType();
                // The output arrays get the input lengths, and each element is converted by an
                // enum cast. A C# enum cast keeps the numeric value, so this mapping relies on
                // both schemas declaring their name-kind members in the same order.
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName = new FattElettr_Semplificata_1_0_1.ItemsChoiceType5[CessionarioCommittenteIn.DatiAnagrafici.Anagrafica.ItemsElementName.Length];
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Items = new String[CessionarioCommittenteIn.DatiAnagrafici.Anagrafica.Items.Length];
                // Anagrafica, Sede and their arrays are dereferenced without null checks. Their
                // absence surfaces as an exception in the catch block.
                for (Int32 indDati = 0; indDati < CessionarioCommittenteIn.DatiAnagrafici.Anagrafica.Items.Length; indDati++)
                {
                    // Dati identificativi
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.ItemsElementName[indDati] = (FattElettr_Semplificata_1_0_1.ItemsChoiceType5)CessionarioCommittenteIn.DatiAnagrafici.Anagrafica.ItemsElementName[indDati];
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Items[indDati] = CessionarioCommittenteIn.DatiAnagrafici.Anagrafica.Items[indDati];
                }
                // Sede
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede = new FattElettr_Semplificata_1_0_1.IndirizzoType();
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.Indirizzo = CessionarioCommittenteIn.Sede.Indirizzo;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.NumeroCivico = CessionarioCommittenteIn.Sede.NumeroCivico;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.CAP = CessionarioCommittenteIn.Sede.CAP;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.Comune = CessionarioCommittenteIn.Sede.Comune;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.Provincia = CessionarioCommittenteIn.Sede.Provincia;
                objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.Sede.Nazione = CessionarioCommittenteIn.Sede.Nazione;
                // Unlike the supplier side, the buyer's permanent establishment and fiscal
                // representative come only from the input invoice, never from par.
                if (CessionarioCommittenteIn.StabileOrganizzazione != null)
                {
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione = new FattElettr_Semplificata_1_0_1.IndirizzoType();
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Indirizzo = CessionarioCommittenteIn.StabileOrganizzazione.Indirizzo;
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.NumeroCivico = CessionarioCommittenteIn.StabileOrganizzazione.NumeroCivico;
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.CAP = CessionarioCommittenteIn.StabileOrganizzazione.CAP;
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Comune = CessionarioCommittenteIn.StabileOrganizzazione.Comune;
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Provincia = CessionarioCommittenteIn.StabileOrganizzazione.Provincia;
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Nazione = CessionarioCommittenteIn.StabileOrganizzazione.Nazione;
                }
                if (CessionarioCommittenteIn.RappresentanteFiscale != null)
                {
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale = new FattElettr_Semplificata_1_0_1.RappresentanteFiscaleType();
                    if (CessionarioCommittenteIn.RappresentanteFiscale.IdFiscaleIVA != null)
                    {
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA = new FattElettr_Semplificata_1_0_1.IdFiscaleType();
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdPaese = CessionarioCommittenteIn.RappresentanteFiscale.IdFiscaleIVA.IdPaese;
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdCodice = CessionarioCommittenteIn.RappresentanteFiscale.IdFiscaleIVA.IdCodice;
                    }
                    // The representative's name kinds use the same parallel-array layout and
                    // numeric enum cast as the buyer identity above.
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName = new FattElettr_Semplificata_1_0_1.ItemsChoiceType4[CessionarioCommittenteIn.RappresentanteFiscale.ItemsElementName.Length];
                    objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Items = new string[CessionarioCommittenteIn.RappresentanteFiscale.Items.Length];
                    for (Int32 indRappresentante = 0; indRappresentante < CessionarioCommittenteIn.RappresentanteFiscale.Items.Length; indRappresentante++)
                    {
                        // Dati identificativi
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.ItemsElementName[indRappresentante] = (FattElettr_Semplificata_1_0_1.ItemsChoiceType4)CessionarioCommittenteIn.RappresentanteFiscale.ItemsElementName[indRappresentante];
                        objFatturaElettronicaHeaderOut.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Items[indRappresentante] = CessionarioCommittenteIn.RappresentanteFiscale.Items[indRappresentante];
                    }
                }

                //Soggetto Emittente
                if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente != null)
                {

                    // The issuer element is considered only when the input names a third party or
                    // issuer. CC is written first as a default, so a source value other than CC or
                    // TZ still produces a specified CC.
                    if (objIn.FatturaElettronicaHeader.SoggettoEmittenteSpecified)
                    {
                        objFatturaElettronicaHeaderOut.SoggettoEmittente = FattElettr_Semplificata_1_0_1.SoggettoEmittenteType.CC;
                        objFatturaElettronicaHeaderOut.SoggettoEmittenteSpecified = true;
                        if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.CC)
                        {
                            objFatturaElettronicaHeaderOut.SoggettoEmittente = FattElettr_Semplificata_1_0_1.SoggettoEmittenteType.CC;
                        }
                        else if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.TZ)
                        {
                            objFatturaElettronicaHeaderOut.SoggettoEmittente = FattElettr_Semplificata_1_0_1.SoggettoEmittenteType.TZ;
                        }
                    }
                    else
                    {
                        // With SoggettoEmittenteSpecified false, XmlSerializer leaves
                        // SoggettoEmittente out of the XML entirely.
                        objFatturaElettronicaHeaderOut.SoggettoEmittenteSpecified = false;
                    }

                }
                // The header is attached before the body is built. If the body conversion throws,
                // the caller's objOut still holds the completed header.
                objOut.FatturaElettronicaHeader = objFatturaElettronicaHeaderOut;
                #endregion
                #region Body



                FattElettr_Semplificata_1_0_1.FatturaElettronicaBodyType objBodyOut = new FattElettr_Semplificata_1_0_1.FatturaElettronicaBodyType();
                objBodyOut.DatiGenerali = new FattElettr_Semplificata_1_0_1.DatiGeneraliType();
                // Only the first source body is read. The output later gets exactly one body, so a
                // source invoice with several bodies loses all but the first.
                FattElettrScambio.DatiGeneraliType objDatiGeneraliIn = objIn.FatturaElettronicaBody[0].DatiGenerali;

                objBodyOut.DatiGenerali.DatiGeneraliDocumento = new FattElettr_Semplificata_1_0_1.DatiGeneraliDocumentoType();
                FattElettr_Semplificata_1_0_1.TipoDocumentoType TipoDocumentoFESemplificateOut = FattElettr_Semplificata_1_0_1.TipoDocumentoType.TD01;
                // Failure to map the document type appends an error that uses the message text the
                // helper left in strPaese. TipoDocumento is then left at its type default.
                if (!TipoDocumentoFE_Semplificate(objDatiGeneraliIn.DatiGeneraliDocumento.TipoDocumento, ref TipoDocumentoFESemplificateOut, ref strPaese))
                {
                    strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_TipoDocConvertNTSNullo, strPaese);
                }
                else
                {
                    objBodyOut.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = TipoDocumentoFESemplificateOut;
                }
                objBodyOut.DatiGenerali.DatiGeneraliDocumento.Divisa = objDatiGeneraliIn.DatiGeneraliDocumento.Divisa;
                objBodyOut.DatiGenerali.DatiGeneraliDocumento.Data = objDatiGeneraliIn.DatiGeneraliDocumento.Data;
                objBodyOut.DatiGenerali.DatiGeneraliDocumento.Numero = objDatiGeneraliIn.DatiGeneraliDocumento.Numero;
                // A stamp is marked virtual only when stamp data exists and ImportoBollo is
                // non-zero. A DatiBollo block with a zero amount therefore yields no BolloVirtuale
                // element.
                if (objDatiGeneraliIn.DatiGeneraliDocumento.DatiBollo != null && objDatiGeneraliIn.DatiGeneraliDocumento.DatiBollo.ImportoBollo != 0)
                {
                    objBodyOut.DatiGenerali.DatiGeneraliDocumento.BolloVirtuale = FattElettr_Semplificata_1_0_1.BolloVirtualeType.SI;
                    objBodyOut.DatiGenerali.DatiGeneraliDocumento.BolloVirtualeSpecified = true;
                }
                // Only the first linked invoice becomes DatiFatturaRettificata. Its IdDocumento
                // becomes NumeroFR, and the date is copied only when the source marks it as
                // specified.
                if (objDatiGeneraliIn.DatiFattureCollegate != null)
                {
                    FattElettr_Semplificata_1_0_1.DatiFatturaRettificataType fatturaRettificata = new FattElettr_Semplificata_1_0_1.DatiFatturaRettificataType();
                    fatturaRettificata.ElementiRettificati = objDatiGeneraliIn.DatiFattureCollegate[0].ElementiRettificati;
                    fatturaRettificata.NumeroFR = objDatiGeneraliIn.DatiFattureCollegate[0].IdDocumento;
                    if (objDatiGeneraliIn.DatiFattureCollegate[0].DataSpecified)
                    {
                        fatturaRettificata.DataFR = objDatiGeneraliIn.DatiFattureCollegate[0].Data;
                    }
                    objBodyOut.DatiGenerali.DatiFatturaRettificata = fatturaRettificata;
                }

                // DettaglioLinee
                FattElettrScambio.DatiBeniServiziType objDatiBeniServiziIn = objIn.FatturaElettronicaBody[0].DatiBeniServizi;
                // One output goods/services entry is made per source detail line, index for index.
                // A null DettaglioLinee array throws and is reported through the catch block.
                objBodyOut.DatiBeniServizi = new FattElettr_Semplificata_1_0_1.DatiBeniServiziType[objDatiBeniServiziIn.DettaglioLinee.Length];

                for (int indiceDettaglioLinee = 0; indiceDettaglioLinee < objDatiBeniServiziIn.DettaglioLinee.Length; indiceDettaglioLinee++)
                {
                    objBodyOut.DatiBeniServizi[indiceDettaglioLinee] = new FattElettr_Semplificata_1_0_1.DatiBeniServiziType();
                    objBodyOut.DatiBeniServizi[indiceDettaglioLinee].Descrizione = objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].Descrizione;
                    // The simplified line carries only the total price (PrezzoTotale), formatted
                    // with 2 decimals. Quantity and unit price are not transferred.
                    objBodyOut.DatiBeniServizi[indiceDettaglioLinee].Importo = FormattazioneDecimaliPuntoSepMigliaia(objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].PrezzoTotale, 2);
                    objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA = new FattElettr_Semplificata_1_0_1.DatiIVAType();
                    // When the source rate equals 100, Aliquota is left out (AliquotaSpecified
                    // false). Any other value, including 0, is written with 2 decimals; for
                    // example, 22 is formatted as a 2-decimal value.
                    if (objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].AliquotaIVA != 100)
                    {
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA.AliquotaSpecified = true;
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA.Aliquota = FormattazioneDecimaliPuntoSepMigliaia(objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].AliquotaIVA, 2);
                    }
                    else
                    {
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA.AliquotaSpecified = false;
                    }
                    // Imposta is emitted only for a non-zero tax amount, so a line with zero tax
                    // has no Imposta element.
                    if (objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].Imposta != 0)
                    {
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA.ImpostaSpecified = true;
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].DatiIVA.Imposta = FormattazioneDecimaliPuntoSepMigliaia(objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].Imposta, 2);
                    }

                    if (objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].Natura != null)
                    {
                        objBodyOut.DatiBeniServizi[indiceDettaglioLinee].NaturaSpecified = true;
                        FattElettr_Semplificata_1_0_1.NaturaType naturaOut = FattElettr_Semplificata_1_0_1.NaturaType.N1;
                        // Natura is converted only for lines whose source nature is non-null. A
                        // failed conversion adds one message per failing line, each using the
                        // current strPaese.
                        if (!NaturaSemplificata(objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].Natura, ref naturaOut, ref strPaese))
                        {
                            strErroriPrivate += Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(Utility.enumErrore.ERR_NaturaDatiBeniNullo, strPaese);
                        }
                        else
                        {
                            objBodyOut.DatiBeniServizi[indiceDettaglioLinee].Natura = naturaOut;
                        }
                    }
                    // The source RiferimentoAmministrazione value is placed in
                    // RiferimentoNormativo, and it is copied even when null.
                    objBodyOut.DatiBeniServizi[indiceDettaglioLinee].RiferimentoNormativo = objDatiBeniServiziIn.DettaglioLinee[indiceDettaglioLinee].RiferimentoAmministrazione;

                }

                FattElettrScambio.AllegatiType[] AllegatiIn = objIn.FatturaElettronicaBody[0].Allegati;
                if (AllegatiIn != null)
                {
                    // Attachments are copied one by one, and each payload goes into a newly
                    // allocated byte array filled by Array.Copy. The output therefore does not
                    // share the input's buffers.
                    objBodyOut.Allegati = new FattElettr_Semplificata_1_0_1.AllegatiType[AllegatiIn.Length];
                    for (int indiceAllegati = 0; indiceAllegati < AllegatiIn.Length; indiceAllegati++)
                    {
                        objBodyOut.Allegati[indiceAllegati] = new FattElettr_Semplificata_1_0_1.AllegatiType();
                        objBodyOut.Allegati[indiceAllegati].NomeAttachment = AllegatiIn[indiceAllegati].NomeAttachment;
                        objBodyOut.Allegati[indiceAllegati].AlgoritmoCompressione = AllegatiIn[indiceAllegati].AlgoritmoCompressione;
                        objBodyOut.Allegati[indiceAllegati].FormatoAttachment = AllegatiIn[indiceAllegati].FormatoAttachment;
                        objBodyOut.Allegati[indiceAllegati].DescrizioneAttachment = AllegatiIn[indiceAllegati].DescrizioneAttachment;
                        objBodyOut.Allegati[indiceAllegati].Attachment = new byte[AllegatiIn[indiceAllegati].Attachment.Length];
                        Array.Copy(AllegatiIn[indiceAllegati].Attachment, objBodyOut.Allegati[indiceAllegati].Attachment, AllegatiIn[indiceAllegati].Attachment.Length);
                    }
                }
                // The output always has exactly one body, built from the first source body.
                objOut.FatturaElettronicaBody = new FattElettr_Semplificata_1_0_1.FatturaElettronicaBodyType[1];
                objOut.FatturaElettronicaBody[0] = objBodyOut;
                #endregion

                // Validation messages turn the result into false only here, after the whole object
                // has been built. Callers can therefore see every problem in one pass while still
                // receiving the populated objOut.
                if (!String.IsNullOrEmpty(strErroriPrivate))
                {
                    strErrori = strErroriPrivate;
                    return false;
                }
                return true;
            }
            catch (Exception e)
            {
                // Any exception, including null dereferences and the .Value reads on empty
                // nullable flags, is returned as the full exception text instead of being
                // rethrown.
                strErrori = e.ToString();
                return false;
            }
        }
    }
}

/*
 * Fills the XML-serializable objects of the ordinary (FattElettr_1_2_1) and simplified
 * (FattElettr_Semplificata_1_0_1) electronic invoice models from plain strings. It also exposes
 * public SDK entry points for the electronic-invoice console and for XML archiving. Private
 * helpers build the identity blocks and the related-document arrays, turn code strings into schema
 * enum members, reduce text to basic Latin and round decimals. These helpers report failure
 * through a bool result plus a ref error string instead of throwing. Progressive numbering is
 * passed on to ClsFE_Parametri. The public entry points check the company login and the Documenti
 * and Gestionale module rights before doing any work.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Serialization;
using FattElettr_1_2_1;
using FattElettr_Semplificata_1_0_1;
using FattElettrScambio;
using PelvoVia;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;
using TelerikWinFormGriglie;
using ClsXml = PelvoVia.ClsXml;

// ISTRUZIONI INTERFACCIA XML
// Per la generazione della fattura fare riferimento ai campi nell'interfaccia esterna da valorizzare per l'ogg. Modulo di fatturazione Elettronica, ultima versione
// in vigore. Al link segue descrizione dell'ogg. 
// https://www.agenziaentrate.gov.it/portale/documents/20143/161230/Specifiche_tecniche_fattura_PA+def_2016_02_19.pdf/a16ab897-4cee-c755-92ef-a8efd60288d8
//
// Specifiche per il software - Esempi xml
//
// https://www.fatturapa.gov.it/export/fatturazione/it/a-3.htm
//
// Specifiche tecniche del formato fatturaPA: definizione XML Schema (Allegato al Provvedimento del Direttore dell’Agenzia delle Entrate 30 aprile 2018, n. 89757)
// https://www.fatturapa.gov.it/export/documenti/fatturapa/v1.2/Schema_del_file_xml_FatturaPA_v1.2.1.xsd
//
namespace Lanveren.Sdk.IntegrazioneSdk
{
    #region ClsPublic

    

    /// <summary>
    /// Classe pubblica al sdk.
    /// Vengono resi disponibili una serie di metodi utilizzabili nel sdk.
    /// </summary>

    #endregion
    public partial class ClsIntegrazioneSdk: IDisposable 
    {

      
        #region FattureElettroniche

        #region Funzioni Private
        #region ExportFattureElettroniche

        /// <summary>
        /// Fills an ordinary-format AnagraficaType in place and returns true, or false with the
        /// exception message in strErrore. Name parts go into the parallel Items/ItemsElementName
        /// arrays used by XmlSerializer choice elements. In those arrays, the element-name entry at
        /// a position decides which XML tag the string at the same position becomes.
        /// </summary>
        bool CreazioneAnagraficaType(string denominazione, string nome, string cognome, string titolo, string codEori, ref FattElettr_1_2_1.AnagraficaType a, ref string strErrore)
        {
            try
            {
                // These flags record which of the three name parts are non-empty, so the fill step
                // below can place them in a fixed order: Denominazione, then Nome, then Cognome.
                bool impostataDenominazione = false;
                bool impostatoNome = false;
                bool impostatoCognome = false;
                // Counts the non-empty name parts, from 0 to 3, and this count is the exact length
                // of both choice arrays. Example: denominazione empty, nome and cognome set gives
                // 2, so the arrays become [Nome, Cognome].
                short oltreDueValorizzati = 0;

                // Nel caso di ente pubblico o azienda, il campo da valorizzare è <Denominazione>	
                // Nel caso di persona fisica, i campi da valorizzare sono <Cognome> e almeno uno tra <Nome> e <Titolo>.

                if (!string.IsNullOrEmpty(denominazione)) { impostataDenominazione = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(nome)) { impostatoNome = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(cognome)) { impostatoCognome = true; oltreDueValorizzati++; }

                // When all three parts are empty, Items and ItemsElementName are not touched, so
                // they keep whatever the caller's object already held.
                if (oltreDueValorizzati > 0)
                {
                    int k = 0;
                    // Both arrays are allocated with the same length and filled at the same index
                    // k, which keeps each element name paired with its value.
                    a.ItemsElementName = new FattElettr_1_2_1.ItemsChoiceType3[oltreDueValorizzati];
                    a.Items = new string[oltreDueValorizzati];

                    // Only Denominazione, Nome and Cognome are trimmed of nothing and passed
                    // through unchanged; unlike Titolo below, they are not sent through
                    // SetToBasicLatin.
                    if (impostataDenominazione) { a.ItemsElementName[k] = FattElettr_1_2_1.ItemsChoiceType3.Denominazione; a.Items[k] = denominazione; k++; }
                    if (impostatoNome) { a.ItemsElementName[k] = FattElettr_1_2_1.ItemsChoiceType3.Nome; a.Items[k] = nome; k++; }
                    if (impostatoCognome) { a.ItemsElementName[k] = FattElettr_1_2_1.ItemsChoiceType3.Cognome; a.Items[k] = cognome; k++; }
                }

                // Opzionale
                if (!string.IsNullOrEmpty(titolo))
                {
                    // Titolo is trimmed and reduced to basic Latin; it is not counted among the
                    // choice items because the schema keeps it as a separate element.
                    a.Titolo = SetToBasicLatin(titolo.Trim());
                }

                // CodEORI is assigned unconditionally, so a null or empty codEori overwrites any
                // earlier value on the object.
                a.CodEORI = codEori;

                return true;
            }
            catch (Exception ex)
            {
                // Any exception while filling the object leaves it partly filled; the caller only
                // gets false and the message.
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Simplified-format counterpart for the seller (CedentePrestatoreType). It uses the same
        /// counting and ordering of Denominazione, Nome and Cognome, but has no Titolo or CodEORI.
        /// </summary>
        bool CreazioneAnagraficaTypeSemplificataCedente(string denominazione, string nome, string cognome, ref FattElettr_Semplificata_1_0_1.CedentePrestatoreType _c, ref string strErrore)
        {

            try
            {

                bool impostataDenominazione = false;
                bool impostatoNome = false;
                bool impostatoCognome = false;
                short oltreDueValorizzati = 0;

                // Nel caso di ente pubblico o azienda, il campo da valorizzare è <Denominazione>	
                // Nel caso di persona fisica, i campi da valorizzare sono <Cognome> e almeno uno tra <Nome> e <Titolo>.

                if (!string.IsNullOrEmpty(denominazione)) { impostataDenominazione = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(nome)) { impostatoNome = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(cognome)) { impostatoCognome = true; oltreDueValorizzati++; }

                if (oltreDueValorizzati > 0)
                {
                    int k = 0;
                    // Here the choice enum is FattElettr_Semplificata_1_0_1.ItemsChoiceType3,
                    // which belongs to the simplified model and not to the ordinary one.
                    _c.ItemsElementName = new FattElettr_Semplificata_1_0_1.ItemsChoiceType3[oltreDueValorizzati];
                    _c.Items = new string[oltreDueValorizzati];

                    if (impostataDenominazione) { _c.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Denominazione; _c.Items[k] = denominazione; k++; }
                    if (impostatoNome) { _c.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Nome; _c.Items[k] = nome; k++; }
                    if (impostatoCognome) { _c.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Cognome; _c.Items[k] = cognome; k++; }
                }

             
                // Returns true even when no name part was given; in that case the object's choice
                // arrays are left as they were.
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Simplified-format counterpart for the fiscal representative (RappresentanteFiscaleType).
        /// It keeps the same rules as the seller version but uses the ItemsChoiceType4 choice enum.
        /// </summary>
        bool CreazioneAnagraficaTypeSemplificataRappresentante(string denominazione, string nome, string cognome, ref FattElettr_Semplificata_1_0_1.RappresentanteFiscaleType _r, ref string strErrore)
        {

            try
            {

                bool impostataDenominazione = false;
                bool impostatoNome = false;
                bool impostatoCognome = false;
                short oltreDueValorizzati = 0;

                // Nel caso di ente pubblico o azienda, il campo da valorizzare è <Denominazione>	
                // Nel caso di persona fisica, i campi da valorizzare sono <Cognome> e almeno uno tra <Nome> e <Titolo>.

                if (!string.IsNullOrEmpty(denominazione)) { impostataDenominazione = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(nome)) { impostatoNome = true; oltreDueValorizzati++; }
                if (!string.IsNullOrEmpty(cognome)) { impostatoCognome = true; oltreDueValorizzati++; }

                if (oltreDueValorizzati > 0)
                {
                    int k = 0;
                    // Parallel arrays sized by the count of non-empty parts, filled in the order
                    // Denominazione, Nome, Cognome.
                    _r.ItemsElementName = new FattElettr_Semplificata_1_0_1.ItemsChoiceType4[oltreDueValorizzati];
                    _r.Items = new string[oltreDueValorizzati];

                    if (impostataDenominazione) { _r.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Denominazione; _r.Items[k] = denominazione; k++; }
                    if (impostatoNome) { _r.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Nome; _r.Items[k] = nome; k++; }
                    if (impostatoCognome) { _r.ItemsElementName[k] = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Cognome; _r.Items[k] = cognome; k++; }
                }


                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }




        /// <summary>
        /// Converts the exchange-model DatiDocumentiCorrelatiType array into the ordinary-format
        /// type by copying field by field. It returns true on success, or false with the exception
        /// message.
        /// </summary>
        bool CreazioneDocumentiCorrelati(FattElettrScambio.DatiDocumentiCorrelatiType[] oIn, ref FattElettr_1_2_1.DatiDocumentiCorrelatiType[] oOut, ref string strErrore)
        {
            try
            {
                // A null input is not an error: the output is set to null and true is returned, so
                // the optional block is simply left out.
                if (oIn == null) { oOut = null; return true; }
                // The output has one element per input element, in the same order; a zero-length
                // input gives a zero-length output array.
                oOut = new FattElettr_1_2_1.DatiDocumentiCorrelatiType[oIn.Length];

                for (int k = 0; k < oIn.Length; k++)
                {
                    oOut[k] = new FattElettr_1_2_1.DatiDocumentiCorrelatiType();

                    // Opzionale	
                    if (oIn[k].RiferimentoNumeroLinea != null)
                    {
                        // Line references are copied into a newly allocated array, so the output
                        // does not share this array object with the input.
                        oOut[k].RiferimentoNumeroLinea = new string[oIn[k].RiferimentoNumeroLinea.Length];
                        for (int j = 0; j < oIn[k].RiferimentoNumeroLinea.Length; j++)
                        { oOut[k].RiferimentoNumeroLinea[j] = oIn[k].RiferimentoNumeroLinea[j]; }
                    }

                    oOut[k].IdDocumento = oIn[k].IdDocumento;
                    // Under the XmlSerializer Specified convention, Data is only written when
                    // DataSpecified is true, so the flag and the value are copied together.
                    if (oIn[k].DataSpecified) { oOut[k].DataSpecified = true; oOut[k].Data = oIn[k].Data; }

                    // Opzionale	
                    oOut[k].NumItem = oIn[k].NumItem;
                    // These optional codes are copied as they are, including nulls, which
                    // XmlSerializer leaves out of the output.
                    oOut[k].CodiceCommessaConvenzione = oIn[k].CodiceCommessaConvenzione;
                    oOut[k].CodiceCUP = oIn[k].CodiceCUP;
                    oOut[k].CodiceCIG = oIn[k].CodiceCIG;
                }

                return true;
            }
            catch (Exception ex)
            {
                // A null element inside oIn throws here, leaving oOut partly filled with the
                // elements before it.
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns a copy of s in which every UTF-16 code unit below 32 or above 127 is replaced,
        /// so the result has the same length as the input. Example: "Perché\t" becomes "Perche ".
        /// </summary>
        static string SetToBasicLatin(string s)
        {
            // A null input is returned as null; an empty string gives back an empty string.
            if (s == null) { return s; }
            int slen = s.Length;
            char[] ch = s.ToCharArray();
            for (int i = 0; i < slen; i++)
            {
                // Codes 32 to 127 pass unchanged. Control characters such as tab and newline fall
                // below 32 and become spaces through the final else.
                if (ch[i] < 32 || ch[i] > 127)
                {
                    // The ranges are Latin-1 code points for accented letters, each mapped to its
                    // base letter in the same case. Any other code unit above 127, including each
                    // half of a surrogate pair, becomes a space.
                    if (ch[i] >= 192 && ch[i] <= 197) ch[i] = 'A';
                    else if (ch[i] == 199) ch[i] = 'C';
                    else if (ch[i] >= 200 && ch[i] <= 203) ch[i] = 'E';
                    else if (ch[i] >= 204 && ch[i] <= 207) ch[i] = 'I';
                    else if (ch[i] == 208) ch[i] = 'D';
                    else if (ch[i] == 209) ch[i] = 'N';
                    else if (ch[i] >= 210 && ch[i] <= 214) ch[i] = 'O';
                    else if (ch[i] >= 217 && ch[i] <= 220) ch[i] = 'U';
                    else if (ch[i] >= 224 && ch[i] <= 229) ch[i] = 'a';
                    else if (ch[i] >= 232 && ch[i] <= 235) ch[i] = 'e';
                    else if (ch[i] >= 236 && ch[i] <= 239) ch[i] = 'i';
                    else if (ch[i] == 241) ch[i] = 'n';
                    else if (ch[i] >= 242 && ch[i] <= 246) ch[i] = 'o';
                    else if (ch[i] >= 249 && ch[i] <= 252) ch[i] = 'u';
                    else ch[i] = ' ';
                }
            }
            // Builds a new string from the edited buffer; the input string is not changed.
            return new string(ch);
        }

        /// <summary>
        /// Finds the ordinary-format RegimeFiscaleType member whose name equals s exactly, with
        /// case counting, and writes it to o. It returns false and leaves o unchanged when nothing
        /// matches or s is null.
        /// </summary>
        bool ConvertStringToFormatoRegimeFiscaleType(string s, ref FattElettr_1_2_1.RegimeFiscaleType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.RegimeFiscaleType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                // Enum.GetValues returns a new array on each call, and the members are compared by
                // their ToString() name, not by any XML attribute value.
                if ((Enum.GetValues(typeof(FattElettr_1_2_1.RegimeFiscaleType)) as FattElettr_1_2_1.RegimeFiscaleType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_1_2_1.RegimeFiscaleType)) as FattElettr_1_2_1.RegimeFiscaleType[])[k];
                    return true;
                }
            }
            // No exception is possible here on a null s, since comparing a member name with null
            // is simply false.
            return false;
        }

        /// <summary>
        /// Counterpart of ConvertStringToFormatoRegimeFiscaleType for the simplified-format
        /// RegimeFiscaleType. It returns false without touching o when no position matches.
        /// </summary>
        bool ConvertStringToFormatoRegimeFiscaleTypeSemplificate(string s, ref FattElettr_Semplificata_1_0_1.RegimeFiscaleType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.RegimeFiscaleType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                if ((Enum.GetValues(typeof(FattElettr_1_2_1.RegimeFiscaleType)) as FattElettr_1_2_1.RegimeFiscaleType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.RegimeFiscaleType)) as FattElettr_Semplificata_1_0_1.RegimeFiscaleType[])[k];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Exact, case-sensitive name lookup of s among the ordinary-format SocioUnicoType members;
        /// o is set only on a match.
        /// </summary>
        bool ConvertStringToFormatoSocioUnicoType(string s, ref FattElettr_1_2_1.SocioUnicoType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.SocioUnicoType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                if ((Enum.GetValues(typeof(FattElettr_1_2_1.SocioUnicoType)) as FattElettr_1_2_1.SocioUnicoType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_1_2_1.SocioUnicoType)) as FattElettr_1_2_1.SocioUnicoType[])[k];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Exact name lookup among the simplified-format SocioUnicoType members; o is left
        /// unchanged on failure.
        /// </summary>
        bool ConvertStringToFormatoSocioUnicoTypeSemplificata(string s, ref FattElettr_Semplificata_1_0_1.SocioUnicoType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.SocioUnicoType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                if ((Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.SocioUnicoType)) as FattElettr_Semplificata_1_0_1.SocioUnicoType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.SocioUnicoType)) as FattElettr_Semplificata_1_0_1.SocioUnicoType[])[k];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Exact name lookup among the ordinary-format StatoLiquidazioneType members; o is set only
        /// on a match.
        /// </summary>
        bool ConvertStringToStatoLiquidazioneUnicoType(string s, ref FattElettr_1_2_1.StatoLiquidazioneType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.StatoLiquidazioneType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                if ((Enum.GetValues(typeof(FattElettr_1_2_1.StatoLiquidazioneType)) as FattElettr_1_2_1.StatoLiquidazioneType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_1_2_1.StatoLiquidazioneType)) as FattElettr_1_2_1.StatoLiquidazioneType[])[k];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Exact name lookup among the simplified-format StatoLiquidazioneType members; o is left
        /// unchanged on failure.
        /// </summary>
        bool ConvertStringToStatoLiquidazioneUnicoTypeSemplificata(string s, ref FattElettr_Semplificata_1_0_1.StatoLiquidazioneType o)
        {
            int numOggetti = Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.StatoLiquidazioneType)).Length;
            for (int k = 0; k < numOggetti; k++)
            {
                if ((Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.StatoLiquidazioneType)) as FattElettr_Semplificata_1_0_1.StatoLiquidazioneType[])[k].ToString() == s)
                {
                    o = (Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.StatoLiquidazioneType)) as FattElettr_Semplificata_1_0_1.StatoLiquidazioneType[])[k];
                    return true;
                }
            }
            return false;
        }

        #region conversione di stringhe in oggetti fatturazione elettronica
        /// <summary>
        /// Restituisce il valore dell'enum TipoDocumentoType
        /// </summary>
        /// <param name="s"></param>
        /// <param name="o"></param>
        /// <returns></returns>

        bool TipoDocumento(string s, ref FattElettr_1_2_1.TipoDocumentoType o, ref string strErrore)
        {
            // A null s throws on s.ToUpper() inside the loop, and the catch below turns that into
            // false with the exception message.
            try
            {
                // The input is upper-cased before the compare, so "td01" and "TD01" match the same
                // member name.
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.TipoDocumentoType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.TipoDocumentoType)) as FattElettr_1_2_1.TipoDocumentoType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.TipoDocumentoType)) as FattElettr_1_2_1.TipoDocumentoType[])[k];
                        return true;
                    }

                }
                // When no member matches, the error text is built from the code
                // enumErrore.FE_TipoDocumentoNonPrevisto with the original, non-upper-cased s.
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_TipoDocumentoNonPrevisto, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                // Covers exceptions raised during lookup, such as a null s.
                strErrore = ex.Message;
                return false;
            }


        }

        /// <summary>
        /// Same case-insensitive lookup as TipoDocumento, on the simplified-format
        /// TipoDocumentoType. It fails with the same FE_TipoDocumentoNonPrevisto error.
        /// </summary>
        bool TipoDocumentoFE_Semplificate(string s, ref FattElettr_Semplificata_1_0_1.TipoDocumentoType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.TipoDocumentoType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.TipoDocumentoType)) as FattElettr_Semplificata_1_0_1.TipoDocumentoType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.TipoDocumentoType)) as FattElettr_Semplificata_1_0_1.TipoDocumentoType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_TipoDocumentoNonPrevisto, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }

        /// <summary>
        /// Case-insensitive lookup of s among the TipoRitenutaType member names; an unknown value
        /// yields the FE_TipoRitenutaNonPrevisto text.
        /// </summary>
        bool TipoRitenuta(string s, ref FattElettr_1_2_1.TipoRitenutaType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.TipoRitenutaType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.TipoRitenutaType)) as FattElettr_1_2_1.TipoRitenutaType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.TipoRitenutaType)) as FattElettr_1_2_1.TipoRitenutaType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_TipoRitenutaNonPrevisto, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }






        /// <summary>
        /// Unlike most lookups here, the CausalePagamento match is case-sensitive because s is not
        /// upper-cased.
        /// </summary>
        bool CausalePagamento(string s, ref FattElettr_1_2_1.CausalePagamentoType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.CausalePagamentoType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    // A lower-case input therefore fails and falls through to the
                    // FE_CausalePagamentoNonPrevista error.
                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.CausalePagamentoType)) as FattElettr_1_2_1.CausalePagamentoType[])[k].ToString() == s)
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.CausalePagamentoType)) as FattElettr_1_2_1.CausalePagamentoType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_CausalePagamentoNonPrevista, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }

        /// <summary>
        /// Case-insensitive lookup of s among the TipoCassaType member names; a miss gives the
        /// FE_TipoCassaPrevidenzialeNonPrevista text.
        /// </summary>
        bool TipoCassaPrevidenziale(string s, ref FattElettr_1_2_1.TipoCassaType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.TipoCassaType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.TipoCassaType)) as FattElettr_1_2_1.TipoCassaType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.TipoCassaType)) as FattElettr_1_2_1.TipoCassaType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_TipoCassaPrevidenzialeNonPrevista, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }



        /// <summary>
        /// Finds the NaturaType member for a code string. Upper-casing and removing dots make it
        /// accept the dotted form used in documents.
        /// </summary>
        bool Natura(string s, ref FattElettr_1_2_1.NaturaType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.NaturaType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    // Example: "n2.1" is compared as "N21", so both the dotted and undotted
                    // spellings hit the same member name.
                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.NaturaType)) as FattElettr_1_2_1.NaturaType[])[k].ToString() == s.ToUpper().Replace(".", ""))
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.NaturaType)) as FattElettr_1_2_1.NaturaType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_NaturaNonPrevista, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Same dot-stripping, case-insensitive lookup on the simplified-format NaturaType,
        /// reporting FE_NaturaNonPrevista on a miss.
        /// </summary>
        bool NaturaSemplificata(string s, ref FattElettr_Semplificata_1_0_1.NaturaType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.NaturaType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {
                    if ((Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.NaturaType)) as FattElettr_Semplificata_1_0_1.NaturaType[])[k].ToString() == s.ToUpper().Replace(".", ""))
                    {
                        o = (Enum.GetValues(typeof(FattElettr_Semplificata_1_0_1.NaturaType)) as FattElettr_Semplificata_1_0_1.NaturaType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_NaturaNonPrevista, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Case-insensitive lookup of s among the CondizioniPagamentoType member names; a miss
        /// gives FE_CondizioniPagamentoNonPreviste.
        /// </summary>
        bool CondizioniPagamento(string s, ref FattElettr_1_2_1.CondizioniPagamentoType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.CondizioniPagamentoType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.CondizioniPagamentoType)) as FattElettr_1_2_1.CondizioniPagamentoType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.CondizioniPagamentoType)) as FattElettr_1_2_1.CondizioniPagamentoType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_CondizioniPagamentoNonPreviste, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }

        /// <summary>
        /// Case-insensitive lookup of s among the ModalitaPagamentoType member names; a miss gives
        /// FE_ModalitaPagamentoNonPrevista.
        /// </summary>
        bool ModalitaPagamento(string s, ref FattElettr_1_2_1.ModalitaPagamentoType o, ref string strErrore)
        {
            try
            {
                int numOggetti = Enum.GetValues(typeof(FattElettr_1_2_1.ModalitaPagamentoType)).Length;
                for (int k = 0; k < numOggetti; k++)
                {

                    if ((Enum.GetValues(typeof(FattElettr_1_2_1.ModalitaPagamentoType)) as FattElettr_1_2_1.ModalitaPagamentoType[])[k].ToString() == s.ToUpper())
                    {
                        o = (Enum.GetValues(typeof(FattElettr_1_2_1.ModalitaPagamentoType)) as FattElettr_1_2_1.ModalitaPagamentoType[])[k];
                        return true;
                    }

                }
                strErrore = clsErrori.GetErrorDescription(enumErrore.FE_ModalitaPagamentoNonPrevista, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }


        }
        #endregion

        /// <summary>
        /// Rounds a boxed decimal to numDecimali places by formatting and reparsing it with the
        /// Italian culture. The value must be a boxed decimal, otherwise the cast throws
        /// InvalidCastException.
        /// </summary>
        decimal FormattazioneDecimaliPuntoSepMigliaia(object value, short numDecimali)
        {
            // With numDecimali 2 the pattern is "#.00". A zero integer part prints no leading
            // digit: 0.5 becomes ",50" and parses back as 0.50.
            string formatstring = "#." + new string('0', numDecimali);
            CultureInfo culture = new CultureInfo("it-IT");
            // The same it-IT culture, with a comma as decimal separator, is used both to write and
            // to read, so the round trip keeps the value. Example: 1234.567 with 2 decimals gives
            // "1234,57" and then 1234.57.
            return Convert.ToDecimal(((decimal)value).ToString(formatstring, culture), culture);
        }

        /// <summary>
        /// Public SDK wrapper that asks a new ClsFE_Parametri for the next progressive from
        /// valorePartenza. Any exception becomes false plus the message.
        /// </summary>
        public bool GetProgressivoFatturaElettronica(string valorePartenza,        
                                                     ref string valoreFinale, ref string strErrore)
        {
            try
            {
                ClsFE_Parametri par = new ClsFE_Parametri();
                return par.GetProgressivoFatturaElettronica(valorePartenza, ref valoreFinale, ref strErrore);
            }
            catch(Exception ex)
            { 
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Delegates progressive handling for the given company code to ClsFE_Parametri and reports
        /// exceptions through strErrore.
        /// </summary>
        bool GestioneProgressivoInvio(string dittaZalveNix, ClsFE_Parametri par, ref string progressivo, ref string strErrore)
        {
            try
            {
                // The supplied par is passed as an argument to a new ClsFE_Parametri instance; it
                // is not the object the method is called on.
                ClsFE_Parametri par1 = new ClsFE_Parametri();
                return par1.GestioneProgressivoInvio(dittaZalveNix, par, ref progressivo, ref strErrore);
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }
        #endregion
        #endregion FunzioniPrivate

      

        #region ConsolleFatturazioneElettronica
        /// <summary>
        /// Apre la consolle per l'emissione delle fatture elettroniche; 
        /// Parametro filtriFe: il parametro è una lista di oggetti di classe ClsFiltroFatturaElettronica 
        /// (presente in utilities.utility.cs); la lista dei filtri è utilizzabile per prefiltrare l'elenco dei documenti che verrà visualizzato 
        /// all'apertura della consolle. Ogni elemento di tipo oggetto ClsFiltroFatturaElettronica è equivalente alla corrispondente condizione di where in una clausola SQL 
        /// da analizzare per valorizzare i dati da visualizzare, con l'unica differenza che il campo va specificato senza identificazione della tabella.
        /// ATTENZIONE: Una restrizione sulla tabella dei documenti non va impostata qui e deve imperativamente stare nel campo SqlWhere.
        /// Parametro bNewThread;  
        /// True la consolle viene aperta in un nuovo thread, altrimenti viene aperta in modo modale
        /// </summary>
        /// <param name="filtriFe"></param>
        /// <param name="bNewThread"></param>
        /// <returns></returns>
        public static bool SDK_ConsolleFatturazioneElettronica(List<ClsFiltroFatturaElettronica> filtriFe, Boolean bNewThread)
        {
            // The host object is built and given the filters before any check, so the new-thread
            // path can start ShowConsolleForm on it without extra setup.
            ConsolleFormHost threadBawdy = new ConsolleFormHost();
            threadBawdy.filtriFe = filtriFe;

            try
            {
                // Without a valid company login the method returns false at once, before any
                // security check or form is created.
                if (!IntegrazioneXML.ChekDittaLogin())
                {
                    return false;
                }
      
                ClsSecurity sec = new ClsSecurity(null);
                // The user must be enabled for the Documenti module; otherwise the error is
                // reported through ClsException, naming the missing module.
                if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Documenti, false))
                {
                    string moduli_NecessariAbilitati = sec.GetNomeModuloFromId(ClsStrutture.enumModuli.Documenti);
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.SicurezzaUtenteNonAbilitatoModuli, new string[] { moduli_NecessariAbilitati }), enumErrorType.Exception, "SDK_ConsolleFatturazioneElettronica");
                    return false;
                }


                // A second, independent check on the Gestionale module; both rights are needed to
                // open the console.
                if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Gestionale, false))
                {
                    string moduli_NecessariAbilitati = sec.GetNomeModuloFromId(ClsStrutture.enumModuli.Gestionale);
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.SicurezzaUtenteNonAbilitatoModuli, new string[] { moduli_NecessariAbilitati }), enumErrorType.Exception, "SDK_ConsolleFatturazioneElettronica");
                    return false;
                }

                // In modal mode the form runs on the caller's thread and is disposed after
                // ShowDialog returns, so the call blocks until the user closes it.
                if (bNewThread == false)
                {
                    frm_FE_Consolle frmFe = new frm_FE_Consolle(filtriFe);
                    frmFe.ShowDialog();
                    frmFe.Dispose();
                }
                else
                {
                    // In thread mode the method does not wait: it returns true as soon as the
                    // thread is started, while the form keeps running.
                    Thread thread = new Thread(threadBawdy.ShowConsolleForm);
                    // Windows Forms needs a single-threaded apartment on the thread that owns its
                    // forms, so STA must be set before Start.
                    thread.SetApartmentState(ApartmentState.STA);
                    thread.Start();
                }

                // True here means the console was opened or started, not that any invoice was
                // emitted.
                return true;
            }
            catch (Exception E)
            {
                // Any exception thrown during the checks or while opening the form makes the
                // method return false.
                return false;
            }
        }



        /// <summary>
        /// Public SDK entry point that archives electronic invoices found under pathCartella. It
        /// runs the same login and module checks as the console, then calls
        /// ClsXml.ArchiviazioneFatturazioneElettronicaTramiteXml and reports the outcome.
        /// </summary>
        public static bool SDKXML_ArchiviazioneFatturazioneElettronica(string pathCartella,
                                                                       bool bCancellaFileDaArchiviare, 
                                                                       bool bApriAutomaticamenteFileDiLog,
                                                                       bool bVisMsgArchTerminata,
                                                                       string nomeFileAssolutoLog,
                                                                       string CodiceDittaImpInf,
                                                                       bool bSovrascrivi,
                                                                       string PathFileFattureElettroniche)
        {
            try
            {
                // Fails early, with no log and no message, when no company is logged in.
                if (!IntegrazioneXML.ChekDittaLogin())
                {
                    return false;
                }

                ClsSecurity sec = new ClsSecurity(null);
                if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Documenti, false))
                {
                    string moduli_NecessariAbilitati = sec.GetNomeModuloFromId(ClsStrutture.enumModuli.Documenti);
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.SicurezzaUtenteNonAbilitatoModuli, new string[] { moduli_NecessariAbilitati }), enumErrorType.Exception, "SDKXML_ArchiviazioneFatturazioneElettronica");
                    return false;
                }
            

                if (!sec.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Gestionale, false))
                {
                    string moduli_NecessariAbilitati = sec.GetNomeModuloFromId(ClsStrutture.enumModuli.Gestionale);
                    ClsException.GestException(clsErrori.GetErrorDescription(enumErrore.SicurezzaUtenteNonAbilitatoModuli, new string[] { moduli_NecessariAbilitati }), enumErrorType.Exception, "SDKXML_ArchiviazioneFatturazioneElettronica");
                    return false;
                }

                string msgErrore = "";
                bool bOk = false;
                List<Object> listaDocConErrori = new List<Object>();
                // ClsXml here is the PelvoVia.ClsXml alias. The call gives back the error text
                // through msgErrore and fills listaDocConErrori with the documents that had
                // errors.
                Boolean ret = ClsXml.ArchiviazioneFatturazioneElettronicaTramiteXml(pathCartella, 
                                                                                    bCancellaFileDaArchiviare, 
                                                                                    nomeFileAssolutoLog, 
                                                                                    CodiceDittaImpInf, 
                                                                                    out msgErrore, 
                                                                                    ref listaDocConErrori, bSovrascrivi, PathFileFattureElettroniche);

                // A false result has its message reported through ClsException as an
                // exception-type error.
                if (ret == false)
                {
                    ClsException.GestException(msgErrore, enumErrorType.Exception, "SDKXML_ArchiviazioneFatturazioneElettronica");
                    bOk = false;
                }
                else
                {
                    // The completion notice is optional and is only shown on success.
                    if (bVisMsgArchTerminata==true)
                    {
                        ClsException.GestException(enumErrore.SDKXML_ArchiviazioneFatturazioneElettronicaTerminata, enumErrorType.Information);
                    }
               
                    bOk = true;
                }

                // The log viewer opens only when archiving failed and the caller asked for it; it
                // is modal and is disposed when closed.
                if (bOk==false)
                {
                    if (bApriAutomaticamenteFileDiLog == true)
                    {
                        frm_VisualizzaFile frm = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        frm.ShowDialog();
                        frm.Dispose();
                    }
                }



                // The result mirrors the archiving call: true only when it succeeded.
                return bOk;
            }
            catch (Exception E)
            {
                // Any exception, including one from the security checks or the log viewer, makes
                // the method return false.
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Simpler overload that calls the full SDKDownloadDocumentiArchiviati with false for its
        /// boolean argument. It keeps only the file names and the error message.
        /// </summary>
        public bool SDKDownloadDocumentiArchiviati(ClsBusSalvataggio busSalvataggioSDK, string PathDoc, out List<string> ListaNomeFile, out string MsgError)
        {
            List<Documento> listaDoc = new List<Documento>();
            // The Documento list filled by the full overload is received here and then dropped,
            // since this overload does not return it.
            return SDKDownloadDocumentiArchiviati(busSalvataggioSDK, PathDoc, false, out  listaDoc, out ListaNomeFile, out  MsgError);
        }


        #endregion

    }

}

using System;
using System.Collections.Generic;
using System.IO;

namespace ZalvoLia
{
    /// <summary>
    /// What a reading of the PEC mailbox found: the PEC receipts of the invoices sent and the SDI
    /// notifications (with the passive invoices and NSO orders they bring).
    /// </summary>
    public class DatiNotifiche
    {
        public List<DatiNotificaPec> notifichePec = new List<DatiNotificaPec>();
        public List<DatiNotificheSdi> notificheSdi = new List<DatiNotificheSdi>();
    }

    /// <summary>
    /// A PEC receipt (daticert.xml) of a mail that carried an invoice to the SDI.
    /// </summary>
    public class DatiNotificaPec
    {
        public enum TipoAvviso
        {
            ACCETTAZIONE,
            NON_ACCETTAZIONE,
            CONSEGNA,
            NON_CONSEGNA
        }

        public TipoAvviso tipo;
        public string mittente;
        public string destinatario;
        public string oggetto;
        /// <summary>Message-ID of the mail that carried the invoice.</summary>
        public string uniqueMessageId_EmailFattura;
        /// <summary>Identifier of the receipt mail.</summary>
        public string uniqueMessageId_EmailNotifica;
        public DateTime dataArrivoMail;
        public string pathFileEml;
        public string pathFileXml;
    }

    /// <summary>
    /// An SDI notification: its kind, the invoice it is about and what it says.
    /// </summary>
    public class DatiNotificheSdi
    {
        public enum TipoNotifica
        {
            SCARTO_SDI,
            CONSEGNA_PA,
            MANCATA_CONSEGNA_PA,
            IMPOSSIBILITA_RECAPITO_PA,
            ESITO_PA_ACCETTATA,
            ESITO_PA_RIFIUTATA,
            DECORRENZA_TERMINI,
            SCARTO_ESITO_COMMITTENTE,
            METADATI_FATTURA,
            METADATI_ORDINE
        }

        public TipoNotifica tipo;
        public string idSdi;
        public string nomeFileFattura;
        public string nomeFileAllegato;
        public string descrizione;
        public string hash;
        public List<string> errori;
        public DateTime dataConsegna;
        public DateTime dataArrivoMail;
        public string uniqueMessageId_EmailNotifica;
        public string messageIdCommittente;
        public Notifiche.ScartoEsito_Type tipoScartoEsitoCommittente;
        public bool bRiferimentiFattura;
        public string numeroRiferimFattura;
        public string annoRiferimFattura;
        public string posizRiferimFattura;
        public string pathFileEml;
        public string pathFileXml;
        public FatturePassive fatturaPassiva;
        public OrdineNso ordineNso;

        /// <summary>
        /// Takes note of the passive invoice that the metadata notification came with.
        /// </summary>
        public void AddFatturaPassiva(string pathFile, string formato, string note, string cartellaLavoro)
        {
            fatturaPassiva = new FatturePassive() { pathFile = pathFile, nomeFileNoExt = FatturePassive.NomeSenzaEstensione(pathFile), formato = formato, note = note };
        }

        /// <summary>
        /// Takes note of the NSO order that the metadata notification came with.
        /// </summary>
        public void AddOrdineNso(string pathFile, string formato, string note, string cartellaLavoro)
        {
            ordineNso = new OrdineNso() { pathFile = pathFile, nomeFileNoExt = FatturePassive.NomeSenzaEstensione(pathFile), formato = formato, note = note };
        }
    }

    /// <summary>
    /// A passive invoice file received from the SDI.
    /// </summary>
    public class FatturePassive
    {
        public string pathFile;
        /// <summary>File name without ".xml" and what follows it (".xml.p7m").</summary>
        public string nomeFileNoExt;
        public string formato;
        public string note;

        internal static string NomeSenzaEstensione(string pathFile)
        {
            string nome = Path.GetFileName(pathFile);
            int pos = nome.ToLower().IndexOf(".xml");
            return pos >= 0 ? nome.Substring(0, pos) : Path.GetFileNameWithoutExtension(nome);
        }
    }

    /// <summary>
    /// An NSO order file received through the SDI.
    /// </summary>
    public class OrdineNso
    {
        public string pathFile;
        public string nomeFileNoExt;
        public string formato;
        public string note;
    }
}

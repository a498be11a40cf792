using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using RestSharp;
using System.Runtime.Serialization.Json;

namespace WelreNia.Json
{
    public class ApiErroreRisposta
    {
        /// <summary>
        /// Messaggio di errore da visualizzare per la chiamata. Se IsSuccess == true, questo campo è vuoto.
        /// </summary>
        public string Messaggio { get; set; }
        /// <summary>
        /// Stack di errore restituito dal server in caso di errore generico.
        /// </summary>
        public string CallStack { get; set; }
    }


    /// <summary>
    /// Data and DataRicezione are not nullable, so a missing date deserializes as
    /// DateTime.MinValue. Importo is a double, so an amount such as 0.1 is not held exactly.
    /// </summary>
    public class DocumentoAttivoApiModel
    {
        /// <summary>
        /// Identificativo del record
        /// </summary>
        public int ID { get; set; }
        /// <summary>
        /// Il tipo di fattura da creare.
        /// <p>Quelle supportate da EasyDoc sono <b>FATTURA/ALLEGATI</b> e <b>CLIMAX/IMP_FATT</b></p>
        /// </summary>
        public string TipoFattura { get; set; }
        /// <summary>
        /// Nome del destinatario
        /// </summary>
        public string Nome { get; set; }
        /// <summary>
        /// Cognome del destinatario
        /// </summary>
        public string Cognome { get; set; }
        /// <summary>
        /// Denominazione del destinatario
        /// </summary>
        public string Denominazione { get; set; }
        /// <summary>
        /// Codice Fiscale del destinatario
        /// </summary>
        public string CodiceFiscale { get; set; }
        /// <summary>
        /// Partita IVA del destinatario
        /// </summary>
        public string PartitaIva { get; set; }
        /// <summary>
        /// Numero della fattura
        /// </summary>
        public string Numero { get; set; }
        /// <summary>
        /// Data di emissione della fattura
        /// </summary>
        public DateTime Data { get; set; }
        /// <summary>
        /// Data di ricezione della fattura
        /// </summary>
        public DateTime DataRicezione { get; set; }
        /// <summary>
        /// Importo della fattura
        /// </summary>
        public double Importo { get; set; }
        /// <summary>
        /// Esito del committente
        /// </summary>
        public string EsitoCommittente { get; set; }
        /// <summary>
        /// Nome del file originale
        /// </summary>
        public string NomeFile { get; set; }
        /// <summary>
        /// Stato del documento
        /// </summary>
        public string StatoDocumento { get; set; }
        /// <summary>
        /// Ultimo messaggio di stato del documento
        /// </summary>
        public string UltimoMessaggio { get; set; }
    }

    /// <summary>
    /// Instances hold the password in clear text, so do not log or persist them.
    /// </summary>
    public class LoginRequestApiModel
    {
        /// <summary>
        /// Nome utente
        /// </summary>
        public string Username { get; set; }
        /// <summary>
        /// Password in chiaro
        /// </summary>
        public string Password { get; set; }
    }


    /// <summary>
    /// Data is kept as text and never parsed here. ID is a string, unlike the integer ID of
    /// DocumentoAttivoApiModel.
    /// </summary>
    public class NotificaSdIApiModel
    {
        /// <summary>
        /// Tipo di notifica
        /// <p>Tipi possibili: RC, NS, MC, NE, DT, AT</p>
        /// </summary>
        public string Tipo { get; set; }
        /// <summary>
        /// Data di ricezione da parte di SdI della fattura
        /// </summary>
        public string Data { get; set; }
        /// <summary>
        /// Identificativo del Sistema di Interscambio (SdI) a cui è stata inviata
        /// la fattura
        /// </summary>
        public string IdentificativoSdI { get; set; }
        /// <summary>
        /// Identificativo della fattura
        /// </summary>
        public string ID { get; set; }
        /// <summary>
        /// Nome del file della notifica SdI
        /// </summary>
        public string NomeFile { get; set; }
    }



    public class SessionApiModel
    {
        /// <summary>
        /// Token messo a disposizione per effettuare le operazioni nella API o per ottenere informazioni sulla stessa
        /// </summary>
        public string AuthenticationToken { get; set; }
        /// <summary>
        /// Versione delle API
        /// </summary>
        public string ApplicationVersion { get; set; }
    }

    /// <summary>
    /// DatiDocumento carries the whole file as base64 text, where every 3 bytes become 4
    /// characters. For example, a 300,000-byte file is sent as 400,000 characters.
    /// </summary>
    public class UploadDocumentoRequestApiModel
    {
        /// <summary>
        /// Nome del file
        /// </summary>
        public string NomeFile { get; set; }
        /// <summary>
        /// dati del documento codificato in base64
        /// </summary>
        public string DatiDocumento { get; set; }
        /// <summary>
        /// Il documento va direttamente in archivio (non inviato allo SdI)
        /// </summary>
        public bool IsArchiviato { get; set; }
    }



}

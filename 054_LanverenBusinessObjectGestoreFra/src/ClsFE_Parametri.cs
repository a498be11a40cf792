/*
 * Holds one company's electronic-invoice settings as plain properties, for use by the mapping,
 * validation and counter methods of ClsFE_Parametri. The settings cover the transmitter, the
 * seller (Cedente) with its optional Organiz, Rea and Contatti groups, the representative
 * (Rappresent), the third party (Terzo), the outgoing and Passive mail settings, the DocEasy
 * credentials and the send counter ProgressivoInvio. The loaders copy a database FE_Parametri
 * record into these properties. Before ValorizzaRecord builds a record from them for Insert,
 * Update or Delete, Valida checks them. The properties do no checking of their own, so any value
 * can be set here and is only judged by Valida or changed on save.
 */
using System;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{

    public partial class ClsFE_Parametri : Cls_Base
    {

        /// <summary>
        /// Allowed symbols of ProgressivoInvio in ascending order, the ten digits then the 26
        /// capital letters, 36 in all. FindNextProgressivo takes the successor of a symbol as the
        /// next element, so reordering this array changes the counting sequence. The last element
        /// "Z" has no successor in the array and is handled by a separate wrap-to-"0" branch.
        /// Comparison against it is case-sensitive, so a lowercase letter in a counter is rejected.
        /// </summary>
        private string[] valoriProgrAmmessi = new string[] { "0","1","2","3","4","5","6","7","8","9","A","B","C","D","E","F","G","H","I","J","K","L","M","N","O","P","Q","R","S","T","U","V","W","X","Y","Z" };

        /// <summary>
        /// Key of the record: GetByPk and GetParametri look the record up by it. Valida checks it
        /// before anything else and stops at once, with insertion blocked, when it is empty.
        /// </summary>
        string _DittaZalveNix;
        public string DittaZalveNix
        {
            get { return _DittaZalveNix; }
            set { _DittaZalveNix = value; }
        }
        /// <summary>
        /// Valida requires this; an empty value adds its own message to the error text.
        /// </summary>
        string _Tramisttente_IdPaese;
        public string Tramisttente_IdPaese
        {
            get { return _Tramisttente_IdPaese; }
            set { _Tramisttente_IdPaese = value; }
        }
        /// <summary>
        /// Valida requires this and, when present, also requires that no stored record with the
        /// same value belongs to a different DittaZalveNix.
        /// </summary>
        string _Tramisttente_IdCodice;
        public string Tramisttente_IdCodice
        {
            get { return _Tramisttente_IdCodice; }
            set { _Tramisttente_IdCodice = value; }
        }
        /// <summary>
        /// Send counter made of symbols from valoriProgrAmmessi, for example "0000A".
        /// GetProgressivoFatturaElettronica computes its successor and AggiornaProgressivo stores
        /// the new value. Valida requires it to be non-empty.
        /// </summary>
        string _ProgressivoInvio;
        public string ProgressivoInvio
        {
            get { return _ProgressivoInvio; }
            set { _ProgressivoInvio = value; }
        }
        /// <summary>
        /// SetDefault, which the constructors call, copies an empty database record over this value
        /// and then sets it to an empty string. So the initializer value is replaced before a new
        /// object is handed out.
        /// </summary>
        string _FormatoTrasmissione = "SDI11";
        public string FormatoTrasmissione
        {
            get { return _FormatoTrasmissione; }
            set { _FormatoTrasmissione = value; }
        }
        /// <summary>
        /// Like most optional strings here, an empty value is stored as null, because SetNull runs
        /// at the end of ValorizzaRecord.
        /// </summary>
        string _Trasmittente_Telefono;
        public string Trasmittente_Telefono
        {
            get { return _Trasmittente_Telefono; }
            set { _Trasmittente_Telefono = value; }
        }
        string _Trasmittente_Email;
        public string Trasmittente_Email
        {
            get { return _Trasmittente_Email; }
            set { _Trasmittente_Email = value; }
        }
        /// <summary>
        /// Valida requires this and Cedente_IdCodice to be non-empty.
        /// </summary>
        string _Cedente_IdPaese;
        public string Cedente_IdPaese
        {
            get { return _Cedente_IdPaese; }
            set { _Cedente_IdPaese = value; }
        }
        string _Cedente_IdCodice;
        public string Cedente_IdCodice
        {
            get { return _Cedente_IdCodice; }
            set { _Cedente_IdCodice = value; }
        }
        /// <summary>
        /// Optional. Valida does not check it, and an empty value is saved as null.
        /// </summary>
        string _Cedente_CodiceFiscale;
        public string Cedente_CodiceFiscale
        {
            get { return _Cedente_CodiceFiscale; }
            set { _Cedente_CodiceFiscale = value; }
        }
        /// <summary>
        /// Valida accepts the seller when either this is filled or both Cedente_Nome and
        /// Cedente_Cognome are filled; with neither, it reports TPI0115 once.
        /// </summary>
        string _Cedente_Denominazione;
        public string Cedente_Denominazione
        {
            get { return _Cedente_Denominazione; }
            set { _Cedente_Denominazione = value; }
        }
        string _Cedente_Nome;
        public string Cedente_Nome
        {
            get { return _Cedente_Nome; }
            set { _Cedente_Nome = value; }
        }
        string _Cedente_Cognome;
        public string Cedente_Cognome
        {
            get { return _Cedente_Cognome; }
            set { _Cedente_Cognome = value; }
        }
        string _Cedente_Titolo;
        public string Cedente_Titolo
        {
            get { return _Cedente_Titolo; }
            set { _Cedente_Titolo = value; }
        }
        string _Cedente_CodEori;
        public string Cedente_CodEori
        {
            get { return _Cedente_CodEori; }
            set { _Cedente_CodEori = value; }
        }
        string _Cedente_AlboProfessionale;
        public string Cedente_AlboProfessionale
        {
            get { return _Cedente_AlboProfessionale; }
            set { _Cedente_AlboProfessionale = value; }
        }
        string _Cedente_ProvinciaAlbo;
        public string Cedente_ProvinciaAlbo
        {
            get { return _Cedente_ProvinciaAlbo; }
            set { _Cedente_ProvinciaAlbo = value; }
        }
        string _Cedente_NumeroIscrizioneAlbo;
        public string Cedente_NumeroIscrizioneAlbo
        {
            get { return _Cedente_NumeroIscrizioneAlbo; }
            set { _Cedente_NumeroIscrizioneAlbo = value; }
        }
        /// <summary>
        /// Loading maps a missing date to 1 January 1900, and ValorizzaRecord maps that same date,
        /// or null, back to null. A null therefore survives a load-save round trip, but a real 1
        /// January 1900 is also saved as null.
        /// </summary>
        DateTime? _Cedente_DataIscrizioneAlbo;
        public DateTime? Cedente_DataIscrizioneAlbo
        {
            get { return _Cedente_DataIscrizioneAlbo; }
            set { _Cedente_DataIscrizioneAlbo = value; }
        }
        /// <summary>
        /// String view of Cedente_DataIscrizioneAlbo through the utility extension methods
        /// ToDataString and ToDatetimeOrNull. After a load with no date, it reads the 1 January
        /// 1900 placeholder set by the loaders.
        /// </summary>
        public string Cedente_DataIscrizioneAlbo_Str
        {
            get { return Cedente_DataIscrizioneAlbo.ToDataString(); }
            set { Cedente_DataIscrizioneAlbo = value.ToDatetimeOrNull(); }
        }
        /// <summary>
        /// SetDefault sets this to the Codice of the first FE_RegimeFiscale decodification entry
        /// when that table returns any entries. Otherwise it stays empty, and Valida then reports
        /// TPI0003.
        /// </summary>
        string _Cedente_RegimeFiscale = "";
        public string Cedente_RegimeFiscale
        {
            get { return _Cedente_RegimeFiscale; }
            set { _Cedente_RegimeFiscale = value; }
        }
        string _Cedente_Indirizzo;
        public string Cedente_Indirizzo
        {
            get { return _Cedente_Indirizzo; }
            set { _Cedente_Indirizzo = value; }
        }
        string _Cedente_NumeroCivico;
        public string Cedente_NumeroCivico
        {
            get { return _Cedente_NumeroCivico; }
            set { _Cedente_NumeroCivico = value; }
        }
        /// <summary>
        /// Valida requires the seller's Indirizzo, Cap and Comune. Unlike Cedente_Organiz_Cap, this
        /// one is not checked for being numeric.
        /// </summary>
        string _Cedente_Cap;
        public string Cedente_Cap
        {
            get { return _Cedente_Cap; }
            set { _Cedente_Cap = value; }
        }
        string _Cedente_Comune;
        public string Cedente_Comune
        {
            get { return _Cedente_Comune; }
            set { _Cedente_Comune = value; }
        }
        string _Cedente_Provincia;
        public string Cedente_Provincia
        {
            get { return _Cedente_Provincia; }
            set { _Cedente_Provincia = value; }
        }
        string _Cedente_Nazione;
        public string Cedente_Nazione
        {
            get { return _Cedente_Nazione; }
            set { _Cedente_Nazione = value; }
        }
        /// <summary>
        /// Switch for the Organiz address group. Valida reports TPI0183 when it is null. When it is
        /// true, Valida requires Organiz Indirizzo, Cap, Comune and Nazione.
        /// </summary>
        bool? _Cedente_Organiz_Presente = false;
        public bool? Cedente_Organiz_Presente
        {
            get { return _Cedente_Organiz_Presente; }
            set { _Cedente_Organiz_Presente = value; }
        }
        string _Cedente_Organiz_Indirizzo;
        public string Cedente_Organiz_Indirizzo
        {
            get { return _Cedente_Organiz_Indirizzo; }
            set { _Cedente_Organiz_Indirizzo = value; }
        }
        string _Cedente_Organiz_NumeroCivico;
        public string Cedente_Organiz_NumeroCivico
        {
            get { return _Cedente_Organiz_NumeroCivico; }
            set { _Cedente_Organiz_NumeroCivico = value; }
        }
        /// <summary>
        /// When non-empty, Valida requires int.TryParse to accept it, whatever
        /// Cedente_Organiz_Presente says. For example "00100" passes and "00A10" fails. A failure
        /// blocks insertion.
        /// </summary>
        string _Cedente_Organiz_Cap;
        public string Cedente_Organiz_Cap
        {
            get { return _Cedente_Organiz_Cap; }
            set { _Cedente_Organiz_Cap = value; }
        }
        string _Cedente_Organiz_Comune;
        public string Cedente_Organiz_Comune
        {
            get { return _Cedente_Organiz_Comune; }
            set { _Cedente_Organiz_Comune = value; }
        }
        string _Cedente_Organiz_Provincia;
        public string Cedente_Organiz_Provincia
        {
            get { return _Cedente_Organiz_Provincia; }
            set { _Cedente_Organiz_Provincia = value; }
        }
        string _Cedente_Organiz_Nazione;
        public string Cedente_Organiz_Nazione
        {
            get { return _Cedente_Organiz_Nazione; }
            set { _Cedente_Organiz_Nazione = value; }
        }
        /// <summary>
        /// Has no initializer, but SetDefault sets it to false. When it is true, Valida requires
        /// Rea Ufficio, Numero and StatoLiquidazione. Rea Capitale and SocioUnico are never
        /// checked.
        /// </summary>
        bool? _Cedente_Rea_Presente;
        public bool? Cedente_Rea_Presente
        {
            get { return _Cedente_Rea_Presente; }
            set { _Cedente_Rea_Presente = value; }
        }
        string _Cedente_Rea_Ufficio;
        public string Cedente_Rea_Ufficio
        {
            get { return _Cedente_Rea_Ufficio; }
            set { _Cedente_Rea_Ufficio = value; }
        }
        string _Cedente_Rea_Numero;
        public string Cedente_Rea_Numero
        {
            get { return _Cedente_Rea_Numero; }
            set { _Cedente_Rea_Numero = value; }
        }
        /// <summary>
        /// Optional amount. It is copied as is in both directions and is not validated.
        /// </summary>
        decimal? _Cedente_Rea_Capitale;
        public decimal? Cedente_Rea_Capitale
        {
            get { return _Cedente_Rea_Capitale; }
            set { _Cedente_Rea_Capitale = value; }
        }
        /// <summary>
        /// Starts as an empty string. Like Cedente_Rea_StatoLiquidazione, SetNull stores it as null
        /// when empty.
        /// </summary>
        string _Cedente_Rea_SocioUnico ="";
        public string Cedente_Rea_SocioUnico
        {
            get { return _Cedente_Rea_SocioUnico; }
            set { _Cedente_Rea_SocioUnico = value; }
        }
        /// <summary>
        /// Valida requires this only when Cedente_Rea_Presente is true.
        /// </summary>
        string _Cedente_Rea_StatoLiquidazione = "";
        public string Cedente_Rea_StatoLiquidazione
        {
            get { return _Cedente_Rea_StatoLiquidazione; }
            set { _Cedente_Rea_StatoLiquidazione = value; }
        }
        /// <summary>
        /// SetDefault sets it to false. Valida checks neither this flag nor the Contatti fields, so
        /// they are all optional.
        /// </summary>
        bool? _Cedente_Contatti_Presente=false;
        public bool? Cedente_Contatti_Presente
        {
            get { return _Cedente_Contatti_Presente; }
            set { _Cedente_Contatti_Presente = value; }
        }
        string _Cedente_Contatti_Telefono;
        public string Cedente_Contatti_Telefono
        {
            get { return _Cedente_Contatti_Telefono; }
            set { _Cedente_Contatti_Telefono = value; }
        }
        string _Cedente_Contatti_Fax;
        public string Cedente_Contatti_Fax
        {
            get { return _Cedente_Contatti_Fax; }
            set { _Cedente_Contatti_Fax = value; }
        }
        string _Cedente_Contatti_Email;
        public string Cedente_Contatti_Email
        {
            get { return _Cedente_Contatti_Email; }
            set { _Cedente_Contatti_Email = value; }
        }
        string _Cedente_RifAmministrazione;
        public string Cedente_RifAmministrazione
        {
            get { return _Cedente_RifAmministrazione; }
            set { _Cedente_RifAmministrazione = value; }
        }
        /// <summary>
        /// Valida reports TPI0068 when this is null. When it is true, Valida requires
        /// Rappresent_IdPaese and Rappresent_IdCodice; the other representative fields stay
        /// optional.
        /// </summary>
        bool? _Rappresent_Presente = false;
        public bool? Rappresent_Presente
        {
            get { return _Rappresent_Presente; }
            set { _Rappresent_Presente = value; }
        }
        string _Rappresent_IdPaese;
        public string Rappresent_IdPaese
        {
            get { return _Rappresent_IdPaese; }
            set { _Rappresent_IdPaese = value; }
        }
        string _Rappresent_IdCodice;
        public string Rappresent_IdCodice
        {
            get { return _Rappresent_IdCodice; }
            set { _Rappresent_IdCodice = value; }
        }
        string _Rappresent_CodiceFiscale;
        public string Rappresent_CodiceFiscale
        {
            get { return _Rappresent_CodiceFiscale; }
            set { _Rappresent_CodiceFiscale = value; }
        }
        string _Rappresent_Denominazione;
        public string Rappresent_Denominazione
        {
            get { return _Rappresent_Denominazione; }
            set { _Rappresent_Denominazione = value; }
        }
        string _Rappresent_Nome;
        public string Rappresent_Nome
        {
            get { return _Rappresent_Nome; }
            set { _Rappresent_Nome = value; }
        }
        string _Rappresent_Cognome;
        public string Rappresent_Cognome
        {
            get { return _Rappresent_Cognome; }
            set { _Rappresent_Cognome = value; }
        }
        string _Rappresent_Titolo;
        public string Rappresent_Titolo
        {
            get { return _Rappresent_Titolo; }
            set { _Rappresent_Titolo = value; }
        }
        string _Rappresent_CodEori;
        public string Rappresent_CodEori
        {
            get { return _Rappresent_CodEori; }
            set { _Rappresent_CodEori = value; }
        }
        /// <summary>
        /// Valida reports TPI0113 when this is null. When it is true, Terzo_IdPaese and
        /// Terzo_IdCodice are required only if Terzo_CodiceFiscale is empty.
        /// </summary>
        bool? _Terzo_Presente=false;
        public bool? Terzo_Presente
        {
            get { return _Terzo_Presente; }
            set { _Terzo_Presente = value; }
        }
        string _Terzo_IdPaese;
        public string Terzo_IdPaese
        {
            get { return _Terzo_IdPaese; }
            set { _Terzo_IdPaese = value; }
        }
        string _Terzo_IdCodice;
        public string Terzo_IdCodice
        {
            get { return _Terzo_IdCodice; }
            set { _Terzo_IdCodice = value; }
        }
        /// <summary>
        /// A non-empty value here lets a present third party skip the Terzo_IdPaese and
        /// Terzo_IdCodice checks in Valida.
        /// </summary>
        string _Terzo_CodiceFiscale;
        public string Terzo_CodiceFiscale
        {
            get { return _Terzo_CodiceFiscale; }
            set { _Terzo_CodiceFiscale = value; }
        }
        string _Terzo_Denominazione;
        public string Terzo_Denominazione
        {
            get { return _Terzo_Denominazione; }
            set { _Terzo_Denominazione = value; }
        }
        string _Terzo_Nome;
        public string Terzo_Nome
        {
            get { return _Terzo_Nome; }
            set { _Terzo_Nome = value; }
        }
        string _Terzo_Cognome;
        public string Terzo_Cognome
        {
            get { return _Terzo_Cognome; }
            set { _Terzo_Cognome = value; }
        }
        string _Terzo_Titolo;
        public string Terzo_Titolo
        {
            get { return _Terzo_Titolo; }
            set { _Terzo_Titolo = value; }
        }
        string _Terzo_CodEori;
        public string Terzo_CodEori
        {
            get { return _Terzo_CodEori; }
            set { _Terzo_CodEori = value; }
        }
        /// <summary>
        /// Start of the outgoing mail settings. In the shown code they are only copied between this
        /// object and the record, and none of them is validated.
        /// </summary>
        string _indirizzoPecSdi;
        public string indirizzoPecSdi
        {
            get { return _indirizzoPecSdi; }
            set { _indirizzoPecSdi = value; }
        }
        string _userNamePec;
        public string userNamePec
        {
            get { return _userNamePec; }
            set { _userNamePec = value; }
        }
        /// <summary>
        /// Holds readable text in memory. GetFE_ParametriByDb decrypts it according to
        /// ConveritaPec. ValorizzaRecord encrypts it in mode 2 and sets ConveritaPec to 2 when the
        /// encryption call returns true.
        /// </summary>
        string _passwordPec;
        public string passwordPec
        {
            get { return _passwordPec; }
            set { _passwordPec = value; }
        }
        string _portaPec;
        public string portaPec
        {
            get { return _portaPec; }
            set { _portaPec = value; }
        }
        string _smtpServer;
        public string smtpServer
        {
            get { return _smtpServer; }
            set { _smtpServer = value; }
        }
        string _indirizzoMittente;
        public string indirizzoMittente
        {
            get { return _indirizzoMittente; }
            set { _indirizzoMittente = value; }
        }
        /// <summary>
        /// Nullable size limit, copied as is between object and record; nothing in the shown code
        /// reads it.
        /// </summary>
        int? _maxDimInBytes;
        public int? maxDimInBytes
        {
            get { return _maxDimInBytes; }
            set { _maxDimInBytes = value; }
        }
        string _imapAddress;
        public string imapAddress
        {
            get { return _imapAddress; }
            set { _imapAddress = value; }
        }
        string _imapPort;
        public string imapPort
        {
            get { return _imapPort; }
            set { _imapPort = value; }
        }
        string _mailbox;
        public string mailbox
        {
            get { return _mailbox; }
            set { _mailbox = value; }
        }
        string _nomeXMLAllegatoCertificazione;
        public string nomeXMLAllegatoCertificazione
        {
            get { return _nomeXMLAllegatoCertificazione; }
            set { _nomeXMLAllegatoCertificazione = value; }
        }
        int? _ProtSMTP;
        public int? ProtSMTP
        {
            get { return _ProtSMTP; }
            set { _ProtSMTP = value; }
        }
        string _dominioDocEasy;
        public string dominioDocEasy
        {
            get { return _dominioDocEasy; }
            set { _dominioDocEasy = value; }
        }
        string _userDocEasy;
        public string userDocEasy
        {
            get { return _userDocEasy; }
            set { _userDocEasy = value; }
        }
        /// <summary>
        /// Readable in memory. It is decrypted on load according to ConveritaDocEasy and
        /// re-encrypted in mode 2 by ValorizzaRecord. The same flag also governs
        /// PasswordDocEasyApi, DocEasyApiKey and DocEasyApiSecret.
        /// </summary>
        string _passwordDocEasy;
        public string passwordDocEasy
        {
            get { return _passwordDocEasy; }
            set { _passwordDocEasy = value; }
        }
        string _UtenteDocEasyApi;
        public string UtenteDocEasyApi
        {
            get { return _UtenteDocEasyApi; }
            set { _UtenteDocEasyApi = value; }
        }
        /// <summary>
        /// Shares ConveritaDocEasy with passwordDocEasy, so both are decrypted with the same
        /// routine on load.
        /// </summary>
        string _PasswordDocEasyApi;
        public string PasswordDocEasyApi
        {
            get { return _PasswordDocEasyApi; }
            set { _PasswordDocEasyApi = value; }
        }
        string _CartellaPadre;
        public string CartellaPadre
        {
            get { return _CartellaPadre; }
            set { _CartellaPadre = value; }
        }
        string _IdTipoCartella;
        public string IdTipoCartella
        {
            get { return _IdTipoCartella; }
            set { _IdTipoCartella = value; }
        }
        string _testoPreavvisoIsNonConsegna;
        public string testoPreavvisoIsNonConsegna
        {
            get { return _testoPreavvisoIsNonConsegna; }
            set { _testoPreavvisoIsNonConsegna = value; }
        }


        /// <summary>
        /// An empty value is replaced by "0000000" both by GetFE_ParametriByDb and by
        /// ValorizzaRecord, so the stored record never holds an empty value here.
        /// </summary>
        string _Passive_CodDest;
        public string Passive_CodDest
        {
            get { return _Passive_CodDest; }
            set { _Passive_CodDest = value; }
        }
        string _Passive_IndirizzoPecSdi;
        public string Passive_IndirizzoPecSdi
        {
            get { return _Passive_IndirizzoPecSdi; }
            set { _Passive_IndirizzoPecSdi = value; }
        }
        string _Passive_IndirizzoPec;
        public string Passive_IndirizzoPec
        {
            get { return _Passive_IndirizzoPec; }
            set { _Passive_IndirizzoPec = value; }
        }
        string _Passive_UsernamePec;
        public string Passive_UsernamePec
        {
            get { return _Passive_UsernamePec; }
            set { _Passive_UsernamePec = value; }
        }
        /// <summary>
        /// Decrypted on load according to ConveritaPecPassive. ValorizzaRecord encrypts it in mode
        /// 2 and sets that flag to 2 when encryption succeeds.
        /// </summary>
        string _Passive_PasswordPec;
        public string Passive_PasswordPec
        {
            get { return _Passive_PasswordPec; }
            set { _Passive_PasswordPec = value; }
        }
        string _Passive_Mailbox;
        public string Passive_Mailbox
        {
            get { return _Passive_Mailbox; }
            set { _Passive_Mailbox = value; }
        }
        string _Passive_SmtpPec;
        public string Passive_SmtpPec
        {
            get { return _Passive_SmtpPec; }
            set { _Passive_SmtpPec = value; }
        }
        string _Passive_PortaPec;
        public string Passive_PortaPec
        {
            get { return _Passive_PortaPec; }
            set { _Passive_PortaPec = value; }
        }
        int? _Passive_ProtocolloSmtp;
        public int? Passive_ProtocolloSmtp
        {
            get { return _Passive_ProtocolloSmtp; }
            set { _Passive_ProtocolloSmtp = value; }
        }
        string _Passive_ImapAddress;
        public string Passive_ImapAddress
        {
            get { return _Passive_ImapAddress; }
            set { _Passive_ImapAddress = value; }
        }
        string _Passive_ImapPort;
        public string Passive_ImapPort
        {
            get { return _Passive_ImapPort; }
            set { _Passive_ImapPort = value; }
        }
        string _Passive_NomeAllegatoCert;
        public string Passive_NomeAllegatoCert
        {
            get { return _Passive_NomeAllegatoCert; }
            set { _Passive_NomeAllegatoCert = value; }
        }
        string _Passive_PreavvisoIsNonConsegna;
        public string Passive_PreavvisoIsNonConsegna
        {
            get { return _Passive_PreavvisoIsNonConsegna; }
            set { _Passive_PreavvisoIsNonConsegna = value; }
        }
        int? _Passive_MaxDimFattInBytes;
        public int? Passive_MaxDimFattInBytes
        {
            get { return _Passive_MaxDimFattInBytes; }
            set { _Passive_MaxDimFattInBytes = value; }
        }

        /// <summary>
        /// True for objects built by the constructors, and also for Clone results.
        /// GetFE_ParametriByDb sets it to false, so objects returned by GetByPk and
        /// GetAllCollection report false.
        /// </summary>
        bool _IsNew = true;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        /// <summary>
        /// Chooses how the four DocEasy secrets are read on load. With 2 they go through
        /// ClsEncryptionSecurity.DecryptData, with 1 through ClsCrypt.GetPasswordDecrypt, and with
        /// any other value or null they are used as stored. Any of the four encryptions succeeding
        /// in ValorizzaRecord writes 2 to the record.
        /// </summary>
        int? _ConveritaDocEasy;
        public int? ConveritaDocEasy
        {
            get { return _ConveritaDocEasy; }
            set { _ConveritaDocEasy = value; }
        }
        /// <summary>
        /// Same decoding choice as ConveritaDocEasy, but only for passwordPec.
        /// </summary>
        int? _ConveritaPec;
        public int? ConveritaPec
        {
            get { return _ConveritaPec; }
            set { _ConveritaPec = value; }
        }
        /// <summary>
        /// Same decoding choice, but only for Passive_PasswordPec.
        /// </summary>
        int? _ConveritaPecPassive;
        public int? ConveritaPecPassive
        {
            get { return _ConveritaPecPassive; }
            set { _ConveritaPecPassive = value; }
        }


        int? _IdProviderInvio;
        public int? IdProviderInvio
        {
            get { return _IdProviderInvio; }
            set { _IdProviderInvio = value; }
        }
        int? _IdProviderRicezione;
        public int? IdProviderRicezione
        {
            get { return _IdProviderRicezione; }
            set { _IdProviderRicezione = value; }
        }

        string _mailboxArchivio;
        public string mailboxArchivio
        {
            get { return _mailboxArchivio; }
            set { _mailboxArchivio = value; }
        }

        string _Passive_MailboxArchivio;
        public string Passive_MailboxArchivio
        {
            get { return _Passive_MailboxArchivio; }
            set { _Passive_MailboxArchivio = value; }
        }

        /// <summary>
        /// Copied on load by GetFE_ParametriByDb and on save by ValorizzaRecord.
        /// </summary>
        string _identificativoCnpClientArancia;
        public string IdentificativoCnpClientArancia
        {
            get { return _identificativoCnpClientArancia; }
            set { _identificativoCnpClientArancia = value; }
        }
        string _descrizioneCnpClientArancia;
        public string DescrizioneCnpClientArancia
        {
            get { return _descrizioneCnpClientArancia; }
            set { _descrizioneCnpClientArancia = value; }
        }

        /// <summary>
        /// Decrypted on load through ConveritaDocEasy and re-encrypted on save like the DocEasy
        /// passwords. An empty value is saved as null.
        /// </summary>
        string _docEasyApiKey;
        public string DocEasyApiKey
        {
            get { return _docEasyApiKey; }
            set { _docEasyApiKey = value; }
        }
        /// <summary>
        /// Handled exactly like DocEasyApiKey: decrypted through ConveritaDocEasy on load and
        /// re-encrypted, or saved as null, by ValorizzaRecord.
        /// </summary>
        string _docEasyApiSecret;
        public string DocEasyApiSecret
        {
            get { return _docEasyApiSecret; }
            set { _docEasyApiSecret = value; }
        }
        /// <summary>
        /// Stored as plain text: it is neither encrypted nor decrypted, and only becomes null when
        /// empty.
        /// </summary>
        string _docEasyUrlApi;
        public string DocEasyUrlApi
        {
            get { return _docEasyUrlApi; }
            set { _docEasyUrlApi = value; }
        }

        public string DittaBfCod { get; set; }
        public string DittaBfDescr { get; set; }

    }
}

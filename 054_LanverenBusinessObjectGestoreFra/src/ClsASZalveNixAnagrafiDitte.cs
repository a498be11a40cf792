/*
 * Holds one AS_ZalveNix_AnagrafiDitte row as string, date, flag and document properties, and moves
 * it between the data record and the object through GetDB (record to object) and
 * ValorizzaRecordByDB (object to record). Static finders wrap the data-layer lookups and return
 * mapped objects, null or a collection. Insert, Update and Delete run Valida or ValidaDelete
 * before touching storage. Valida also normalizes fields that ValorizzaRecordByDB later converts,
 * so the order matters. Delete removes dependent rows in other tables before the record itself,
 * while Duplica and DuplicaDatiPec copy a record or its ClsFE_Parametri settings to another code;
 * most methods log exceptions through ClsException.GestException and report null, false or -1
 * instead of throwing.
 */
using System;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Resources;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Business object for one AS_ZalveNix_AnagrafiDitte row; the one-argument constructor hands
    /// its sender to Cls_Base. Properties are grouped by prefix (TitContab_, RespConserv_,
    /// AutorizedSigned_, IntermediarioTrasm_, LuogoCons_, RespFormPdV_) and are copied one by one
    /// in GetDB, ValorizzaRecordByDB and Clone, so a new property has to be added to the two
    /// mapping methods to survive a load and a save, and to Clone if duplicates should carry it.
    /// </summary>
    public class ClsASZalveNixAnagrafiDitte : Cls_Base
    {
        public static object senderStatico;
        /// <summary>
        /// Nullable, so a missing birth date can be told apart from a real one; Valida fills it
        /// with a fixed default date only when TitContab_TipoSoggetto is "F".
        /// </summary>
        private DateTime? _TitContab_DataNascita;
        /// <summary>
        /// Held as bool here but stored as text: GetDB turns only an exact "S" into true, so "s",
        /// "N", null or any other text all load as false, and ValorizzaRecordByDB writes "S" or "N"
        /// back.
        /// </summary>
        private bool _TitContab_FatturazioneElettronica;
        private DateTime? _RespConserv_DataNascita;
        /// <summary>
        /// Stored as "I" or "N"; only an exact "I" loads as true. Starting false means a new object
        /// skips the IntermediarioTrasm defaults and the numeric check in Valida until it is set.
        /// </summary>
        private bool _IntermediarioTrasm_Usato = false;
        /// <summary>
        /// Kept as text although the record column receives Convert.ToInt16 of it. Valida turns
        /// null or "" into "0" and, when IntermediarioTrasm_Usato is true, requires it to parse as
        /// Int32; a value outside -32768..32767, such as "40000", then throws in
        /// ValorizzaRecordByDB, which returns null, and Insert or Update ends with -1.
        /// </summary>
        private string _IntermediarioTrasm_ImpegnoTrasm;
        private DateTime? _IntermediarioTrasm_DataImpegno;

        /// <summary>
        /// Document bytes are loaded and saved with the record, but Clone resets all three to null
        /// and their file names to "", so a duplicated ditta starts without documents.
        /// </summary>
        private byte[] _TitContab_RelevantDocument;
        private byte[] _RespConserv_RelevantDocument;
        private byte[] _AutorizedSigned_RelevantDocument;        
        /// <summary>
        /// Starts null, unlike most string fields, and Valida does not fill it, so it can reach the
        /// data record as null.
        /// </summary>
        private string _AutorizedSigned_Role;
        private DateTime? _AutorizedSigned_DataNascita;
        private string _TitContab_Role;
        /// <summary>
        /// Starts null; Valida turns null or "" into a single space before a save.
        /// </summary>
        private string _TitContab_CodiceUnivoco;
        
        /// <summary>
        /// File-name fields start null; GetDB and ValorizzaRecordByDB copy them unchanged, while
        /// Clone sets them to "" together with clearing the bytes.
        /// </summary>
        private string _TitContab_RelevantDocument_NomeFile;
        private string _AutorizedSigned_RelevantDocument_NomeFile;
        private string _RespConserv_RelevantDocument_NomeFile;
        /// <summary>
        /// The string fields below start as "" so a freshly built object reads empty text rather
        /// than null; values loaded through GetDB may still be null, which is why Valida tests them
        /// with string.IsNullOrEmpty.
        /// </summary>
        private string _TitContab_CodFiscale = "";
        private string _TitContab_PartitaIva = "";
        private string _TitContab_TipoSoggetto = "";
        private string _TitContab_Cognome = "";
        private string _TitContab_Nome = "";
        private string _TitContab_Sesso = "";
        private string _TitContab_ComuneStatoNascita = "";
        private string _TitContab_Provincia = "";
        private string _TitContab_Denominazione = "";
        private string _TitContab_DomFisc_ComuneStato = "";
        private string _TitContab_DomFisc_Provincia = "";
        private string _TitContab_DomFisc_FrazVia = "";
        private string _TitContab_DomFisc_NumCivico = "";
        private string _TitContab_DomFisc_Cap = "";
        private string _RespConserv_CodFiscale = "";
        private string _RespConserv_TipoSoggetto = "";
        private string _RespConserv_Cognome = "";
        private string _RespConserv_Nome = "";
        private string _RespConserv_Sesso = "";
        private string _RespConserv_ComuneStatoNascita = "";
        private string _RespConserv_Provincia = "";
        private string _RespConserv_Denominazione = "";
        private string _RespConserv_DomFisc_ComuneStato = "";
        private string _RespConserv_DomFisc_Provincia = "";
        private string _RespConserv_DomFisc_FrazVia = "";
        private string _RespConserv_DomFisc_NumCivico = "";
        private string _RespConserv_DomFisc_Cap = "";        
        private string _IntermediarioTrasm_CodFisc = "";
        private string _IntermediarioTrasm_NumIscrCaf = "";        
        private string _LuogoCons_ComuneStato = "";
        private string _LuogoCons_Provincia = "";
        private string _LuogoCons_FrazVia = "";
        private string _LuogoCons_NumCivico = "";
        private string _LuogoCons_Cap = "";
        private string _Codice = "";
        private string _Descrizione = "";
        private string _DatiTrasm_SoggettoObbTrasm = "";

        private string _RespFormPdV_CodFiscale = "";
        private string _RespFormPdV_Cognome = "";
        private string _RespFormPdV_Nome = "";

        private string _AutorizedSigned_CodFiscale = "";
        private string _AutorizedSigned_TipoSoggetto = "";
        private string _AutorizedSigned_Cognome = "";
        private string _AutorizedSigned_Nome = "";
        private string _AutorizedSigned_Sesso = "";
        private string _AutorizedSigned_ComuneStatoNascita = "";
        private string _AutorizedSigned_Provincia = "";
        private string _AutorizedSigned_Denominazione = "";
        private string _AutorizedSigned_DomFisc_ComuneStato = "";
        private string _AutorizedSigned_DomFisc_Provincia = "";
        private string _AutorizedSigned_DomFisc_FrazVia = "";
        private string _AutorizedSigned_DomFisc_NumCivico = "";
        private string _AutorizedSigned_DomFisc_Cap = "";        

        /// <summary>
        /// New objects start with IsNew true, which makes Valida require a non-empty Codice that
        /// GetByPk cannot find. With IsNew still true, Update of an already stored row is refused,
        /// because its own code is found and reported as already existing.
        /// </summary>
        private bool _IsNew = true;

        public ClsASZalveNixAnagrafiDitte() : base() { }
        public ClsASZalveNixAnagrafiDitte(object sender) : base(sender) {}

        public string TitContab_CodFiscale
        {
            get { return _TitContab_CodFiscale; }
            set { _TitContab_CodFiscale = value; }
        }
        public string TitContab_PartitaIva
        {
            get { return _TitContab_PartitaIva; }
            set { _TitContab_PartitaIva = value; }
        }
        public string TitContab_TipoSoggetto
        {
            get { return _TitContab_TipoSoggetto; }
            set { _TitContab_TipoSoggetto = value; }
        }
        public string TitContab_Cognome
        {
            get { return _TitContab_Cognome; }
            set { _TitContab_Cognome = value; }
        }
        public string TitContab_Nome
        {
            get { return _TitContab_Nome; }
            set { _TitContab_Nome = value; }
        }
        public string TitContab_Sesso
        {
            get { return _TitContab_Sesso; }
            set { _TitContab_Sesso = value; }
        }
        public string TitContab_ComuneStatoNascita
        {
            get { return _TitContab_ComuneStatoNascita; }
            set { _TitContab_ComuneStatoNascita = value; }
        }
        public string TitContab_Provincia
        {
            get { return _TitContab_Provincia; }
            set { _TitContab_Provincia = value; }
        }
        public DateTime? TitContab_DataNascita
        {
            get { return _TitContab_DataNascita; }
            set { _TitContab_DataNascita = value; }
        }
        /// <summary>
        /// Text view of the same backing field as TitContab_DataNascita, so setting either one
        /// changes what both return.
        /// </summary>
        public string TitContab_DataNascita_Str
        {
            get { return TnetConvert.ToDataString(_TitContab_DataNascita); }
            set { _TitContab_DataNascita = TnetConvert.ToDatetimeOrNull(value); }
        }      
       
        public string TitContab_Denominazione
        {
            get { return _TitContab_Denominazione; }
            set { _TitContab_Denominazione = value; }
        }
        public string TitContab_DomFisc_ComuneStato
        {
            get { return _TitContab_DomFisc_ComuneStato; }
            set { _TitContab_DomFisc_ComuneStato = value; }
        }
        public string TitContab_DomFisc_Provincia
        {
            get { return _TitContab_DomFisc_Provincia; }
            set { _TitContab_DomFisc_Provincia = value; }
        }
        public string TitContab_DomFisc_FrazVia
        {
            get { return _TitContab_DomFisc_FrazVia; }
            set { _TitContab_DomFisc_FrazVia = value; }
        }
        public string TitContab_DomFisc_NumCivico
        {
            get { return _TitContab_DomFisc_NumCivico; }
            set { _TitContab_DomFisc_NumCivico = value; }
        }
        public string TitContab_DomFisc_Cap
        {
            get { return _TitContab_DomFisc_Cap; }
            set { _TitContab_DomFisc_Cap = value; }
        }
        public bool TitContab_FatturazioneElettronica
        {
            get { return _TitContab_FatturazioneElettronica; }
            set { _TitContab_FatturazioneElettronica = value; }
        }       
        public string RespConserv_CodFiscale
        {
            get { return _RespConserv_CodFiscale; }
            set { _RespConserv_CodFiscale = value; }
        }
        public string RespConserv_TipoSoggetto
        {
            get { return _RespConserv_TipoSoggetto; }
            set { _RespConserv_TipoSoggetto = value; }
        }
        public string RespConserv_Cognome
        {
            get { return _RespConserv_Cognome; }
            set { _RespConserv_Cognome = value; }
        }
        public string RespConserv_Nome
        {
            get { return _RespConserv_Nome; }
            set { _RespConserv_Nome = value; }
        }
        public string RespConserv_Sesso
        {
            get { return _RespConserv_Sesso; }
            set { _RespConserv_Sesso = value; }
        }
        public string RespConserv_ComuneStatoNascita
        {
            get { return _RespConserv_ComuneStatoNascita; }
            set { _RespConserv_ComuneStatoNascita = value; }
        }
        public string RespConserv_Provincia
        {
            get { return _RespConserv_Provincia; }
            set { _RespConserv_Provincia = value; }
        }
       
        public DateTime? RespConserv_DataNascita
        {
            get { return _RespConserv_DataNascita; }
            set { _RespConserv_DataNascita = value; }
        }
        /// <summary>
        /// Text view sharing its backing field with RespConserv_DataNascita; writing here replaces
        /// the nullable date.
        /// </summary>
        public string RespConserv_DataNascita_Str
        {
            get { return TnetConvert.ToDataString(_RespConserv_DataNascita); }
            set { _RespConserv_DataNascita = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string RespConserv_Denominazione
        {
            get { return _RespConserv_Denominazione; }
            set { _RespConserv_Denominazione = value; }
        }
        public string RespConserv_DomFisc_ComuneStato
        {
            get { return _RespConserv_DomFisc_ComuneStato; }
            set { _RespConserv_DomFisc_ComuneStato = value; }
        }
        public string RespConserv_DomFisc_Provincia
        {
            get { return _RespConserv_DomFisc_Provincia; }
            set { _RespConserv_DomFisc_Provincia = value; }
        }
        public string RespConserv_DomFisc_FrazVia
        {
            get { return _RespConserv_DomFisc_FrazVia; }
            set { _RespConserv_DomFisc_FrazVia = value; }
        }
        public string RespConserv_DomFisc_NumCivico
        {
            get { return _RespConserv_DomFisc_NumCivico; }
            set { _RespConserv_DomFisc_NumCivico = value; }
        }
        public string RespConserv_DomFisc_Cap
        {
            get { return _RespConserv_DomFisc_Cap; }
            set { _RespConserv_DomFisc_Cap = value; }
        }        
        public bool IntermediarioTrasm_Usato
        {
            get { return _IntermediarioTrasm_Usato; }
            set { _IntermediarioTrasm_Usato = value; }
        }       
        public string IntermediarioTrasm_CodFisc
        {
            get { return _IntermediarioTrasm_CodFisc; }
            set { _IntermediarioTrasm_CodFisc = value; }
        }
        
        public string IntermediarioTrasm_NumIscrCaf
        {
            get { return _IntermediarioTrasm_NumIscrCaf; }
            set { _IntermediarioTrasm_NumIscrCaf = value; }
        }       
        
        public string IntermediarioTrasm_ImpegnoTrasm
        {
            get { return _IntermediarioTrasm_ImpegnoTrasm; }
            set { _IntermediarioTrasm_ImpegnoTrasm = value; }
        }        
        public DateTime? IntermediarioTrasm_DataImpegno
        {
            get { return _IntermediarioTrasm_DataImpegno; }
            set { _IntermediarioTrasm_DataImpegno = value; }
        }
        /// <summary>
        /// Text view sharing its backing field with IntermediarioTrasm_DataImpegno; writing here
        /// replaces the nullable date.
        /// </summary>
        public string IntermediarioTrasm_DataImpegno_Str
        {
            get { return TnetConvert.ToDataString(_IntermediarioTrasm_DataImpegno); }
            set { _IntermediarioTrasm_DataImpegno = TnetConvert.ToDatetimeOrNull(value); }
        }        
        public string LuogoCons_ComuneStato
        {
            get { return _LuogoCons_ComuneStato; }
            set { _LuogoCons_ComuneStato = value; }
        }
        public string LuogoCons_Provincia
        {
            get { return _LuogoCons_Provincia; }
            set { _LuogoCons_Provincia = value; }
        }
        public string LuogoCons_FrazVia
        {
            get { return _LuogoCons_FrazVia; }
            set { _LuogoCons_FrazVia = value; }
        }
        public string LuogoCons_NumCivico
        {
            get { return _LuogoCons_NumCivico; }
            set { _LuogoCons_NumCivico = value; }
        }
        public string LuogoCons_Cap
        {
            get { return _LuogoCons_Cap; }
            set { _LuogoCons_Cap = value; }
        }
        public string Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        public string DatiTrasm_SoggettoObbTrasm
        {
            get { return _DatiTrasm_SoggettoObbTrasm; }
            set { _DatiTrasm_SoggettoObbTrasm = value; }
        }
        public byte[] TitContab_RelevantDocument
        {
            get { return _TitContab_RelevantDocument; }
            set { _TitContab_RelevantDocument = value; }
        }
        public byte[] RespConserv_RelevantDocument
        {
            get { return _RespConserv_RelevantDocument; }
            set { _RespConserv_RelevantDocument = value; }
        }
        public string AutorizedSigned_CodFiscale
        {
            get { return _AutorizedSigned_CodFiscale; }
            set { _AutorizedSigned_CodFiscale = value; }
        }
        public string AutorizedSigned_TipoSoggetto
        {
            get { return _AutorizedSigned_TipoSoggetto; }
            set { _AutorizedSigned_TipoSoggetto = value; }
        }
        public string AutorizedSigned_Cognome
        {
            get { return _AutorizedSigned_Cognome; }
            set { _AutorizedSigned_Cognome = value; }
        }
        public string AutorizedSigned_Nome
        {
            get { return _AutorizedSigned_Nome; }
            set { _AutorizedSigned_Nome = value; }
        }
        public string AutorizedSigned_Sesso
        {
            get { return _AutorizedSigned_Sesso; }
            set { _AutorizedSigned_Sesso = value; }
        }
        public string AutorizedSigned_ComuneStatoNascita
        {
            get { return _AutorizedSigned_ComuneStatoNascita; }
            set { _AutorizedSigned_ComuneStatoNascita = value; }
        }
        public string AutorizedSigned_Provincia
        {
            get { return _AutorizedSigned_Provincia; }
            set { _AutorizedSigned_Provincia = value; }
        }
       
        public string AutorizedSigned_Denominazione
        {
            get { return _AutorizedSigned_Denominazione; }
            set { _AutorizedSigned_Denominazione = value; }
        }
        public string AutorizedSigned_DomFisc_ComuneStato
        {
            get { return _AutorizedSigned_DomFisc_ComuneStato; }
            set { _AutorizedSigned_DomFisc_ComuneStato = value; }
        }
        public string AutorizedSigned_DomFisc_Provincia
        {
            get { return _AutorizedSigned_DomFisc_Provincia; }
            set { _AutorizedSigned_DomFisc_Provincia = value; }
        }
        public string AutorizedSigned_DomFisc_FrazVia
        {
            get { return _AutorizedSigned_DomFisc_FrazVia; }
            set { _AutorizedSigned_DomFisc_FrazVia = value; }
        }
        public string AutorizedSigned_DomFisc_NumCivico
        {
            get { return _AutorizedSigned_DomFisc_NumCivico; }
            set { _AutorizedSigned_DomFisc_NumCivico = value; }
        }
        public string AutorizedSigned_DomFisc_Cap
        {
            get { return _AutorizedSigned_DomFisc_Cap; }
            set { _AutorizedSigned_DomFisc_Cap = value; }
        }
        public byte[] AutorizedSigned_RelevantDocument
        {
            get { return _AutorizedSigned_RelevantDocument; }
            set { _AutorizedSigned_RelevantDocument = value; }
        }        
        public string AutorizedSigned_Role
        {
            get { return _AutorizedSigned_Role; }
            set { _AutorizedSigned_Role = value; }
        }
        public DateTime? AutorizedSigned_DataNascita
        {
            get { return _AutorizedSigned_DataNascita; }
            set { _AutorizedSigned_DataNascita = value; }
        }
        public string TitContab_Role
        {
            get { return _TitContab_Role; }
            set { _TitContab_Role = value; }
        }
        public string TitContab_CodiceUnivoco
        {
            get { return _TitContab_CodiceUnivoco; }
            set { _TitContab_CodiceUnivoco = value; }
        }
        public string RespFormPdV_CodFiscale
        {
            get { return _RespFormPdV_CodFiscale; }
            set { _RespFormPdV_CodFiscale = value; }
        }
        public string RespFormPdV_Cognome
        {
            get { return _RespFormPdV_Cognome; }
            set { _RespFormPdV_Cognome = value; }
        }
        public string RespFormPdV_Nome
        {
            get { return _RespFormPdV_Nome; }
            set { _RespFormPdV_Nome = value; }
        }
        public string TitContab_RelevantDocument_NomeFile
        {
            get { return _TitContab_RelevantDocument_NomeFile; }
            set { _TitContab_RelevantDocument_NomeFile = value; }
        }
        public string AutorizedSigned_RelevantDocument_NomeFile
        {
            get { return _AutorizedSigned_RelevantDocument_NomeFile; }
            set { _AutorizedSigned_RelevantDocument_NomeFile = value; }
        }
        public string RespConserv_RelevantDocument_NomeFile
        {
            get { return _RespConserv_RelevantDocument_NomeFile; }
            set { _RespConserv_RelevantDocument_NomeFile = value; }
        }
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// Copies the ClsFE_Parametri settings of ditta codiceOrigine onto ditta codiceDest,
        /// creating the destination parameter row when none exists. Both ditte and the origin
        /// parameters must exist, otherwise it returns false with a message in err. Only the fields
        /// assigned below are copied, so any other ClsFE_Parametri field on an existing destination
        /// keeps its value, and an existing destination keeps its DittaZalveNix. The return value
        /// is the result of Insert or Update on the destination parameters.
        /// </summary>
        public static bool DuplicaDatiPec(string codiceOrigine, string codiceDest, out string err)
        {
            // err is appended to only in the early failure branches and in the catch, so a false
            // coming from Insert or Update leaves it empty.
            err = "";
            try
            {
                // Only the presence of the origin ditta is checked; its fields are not used
                // afterwards.
                var ditta = ClsASZalveNixAnagrafiDitte.GetByPk(codiceOrigine);
                if (ditta == null)
                {
                    err += "Ditta origine non trovata.";
                    return false;
                }

                // The origin parameters are fetched with the same code as the ditta, so a ditta
                // without parameters stops the copy here.
                var parPEC = ClsFE_Parametri.GetByPk(codiceOrigine);
                if (parPEC == null)
                {
                    err += "Parametri PEC Ditta origine non trovati.";
                    return false;
                }

                // The destination ditta is needed both to refuse an unknown code and to supply
                // Codice when a new parameter row is built below.
                var dittaDest = ClsASZalveNixAnagrafiDitte.GetByPk(codiceDest);
                if (dittaDest == null)
                {
                    err += "Ditta destinazione: '"+ codiceDest +" non trovata.";
                    return false;
                }

                // Missing destination parameters are not an error: a new object is made with IsNew
                // true and DittaZalveNix taken from the destination ditta, so the final branch
                // inserts instead of updating.
                var parPECDest = ClsFE_Parametri.GetByPk(codiceDest);
                if (parPECDest == null)
                {
                    parPECDest = new ClsFE_Parametri();
                    parPECDest.IsNew = true;
                    parPECDest.DittaZalveNix = dittaDest.Codice;
                }

                // Each assignment copies one setting; a field added to ClsFE_Parametri is not
                // carried over unless a line is added here.
                parPECDest.indirizzoPecSdi = parPEC.indirizzoPecSdi;
                parPECDest.userNamePec = parPEC.userNamePec;
                parPECDest.passwordPec = parPEC.passwordPec;
                parPECDest.portaPec = parPEC.portaPec ;
                parPECDest.smtpServer = parPEC.smtpServer;
                parPECDest.indirizzoMittente = parPEC.indirizzoMittente;
                parPECDest.maxDimInBytes = parPEC.maxDimInBytes;
                parPECDest.imapAddress = parPEC.imapAddress;
                parPECDest.imapPort = parPEC.imapPort;
                parPECDest.mailbox = parPEC.mailbox;
                parPECDest.nomeXMLAllegatoCertificazione = parPEC.nomeXMLAllegatoCertificazione;
                parPECDest.ProtSMTP = parPEC.ProtSMTP;

                // IsNew, set above for a new row or as returned by ClsFE_Parametri.GetByPk,
                // chooses between Insert and Update.
                if (parPECDest.IsNew)
                    return parPECDest.Insert();
                else
                    return parPECDest.Update();

            } catch (Exception ex) {
                // Any exception, from a lookup or from the write, becomes false with its message
                // appended to err; unlike the other methods here, nothing goes through
                // ClsException.
                err += ex.Message;
                return false;
            }        
        }


        #region Parte Generata

        /// <summary>
        /// Builds a business object from a data record field by field. Flag columns are decoded:
        /// TitContab_FatturazioneElettronica "S" gives true and IntermediarioTrasm_Usato "I" gives
        /// true, anything else false. IntermediarioTrasm_ImpegnoTrasm becomes text through
        /// ToString, and the RespFormazPdV_* columns land in the RespFormPdV_* properties. The
        /// result keeps the IsNew default of a new object. An exception while mapping is logged and
        /// gives null, so a caller that adds the result to a collection can add a null entry.
        /// </summary>
        private static ClsASZalveNixAnagrafiDitte GetDB(AS_ZalveNix_AnagrafiDitte db)
        {
            try
            {
                return new ClsASZalveNixAnagrafiDitte()
                {
                    TitContab_CodFiscale = db.TitContab_CodFiscale, 
                    TitContab_PartitaIva = db.TitContab_PartitaIva, 
                    TitContab_TipoSoggetto = db.TitContab_TipoSoggetto, 
                    TitContab_Cognome = db.TitContab_Cognome, 
                    TitContab_Nome = db.TitContab_Nome, 
                    TitContab_Sesso = db.TitContab_Sesso, 
                    TitContab_ComuneStatoNascita = db.TitContab_ComuneStatoNascita, 
                    TitContab_Provincia = db.TitContab_Provincia, 
                    TitContab_DataNascita = db.TitContab_DataNascita, 
                    TitContab_Denominazione = db.TitContab_Denominazione, 
                    TitContab_DomFisc_ComuneStato = db.TitContab_DomFisc_ComuneStato, 
                    TitContab_DomFisc_Provincia = db.TitContab_DomFisc_Provincia, 
                    TitContab_DomFisc_FrazVia = db.TitContab_DomFisc_FrazVia, 
                    TitContab_DomFisc_NumCivico = db.TitContab_DomFisc_NumCivico, 
                    TitContab_DomFisc_Cap = db.TitContab_DomFisc_Cap, 
                    TitContab_FatturazioneElettronica = db.TitContab_FatturazioneElettronica == "S" ? true : false, 
                    RespConserv_CodFiscale = db.RespConserv_CodFiscale, 
                    RespConserv_TipoSoggetto = db.RespConserv_TipoSoggetto, 
                    RespConserv_Cognome = db.RespConserv_Cognome, 
                    RespConserv_Nome = db.RespConserv_Nome, 
                    RespConserv_Sesso = db.RespConserv_Sesso, 
                    RespConserv_ComuneStatoNascita = db.RespConserv_ComuneStatoNascita, 
                    RespConserv_Provincia = db.RespConserv_Provincia, 
                    RespConserv_DataNascita = db.RespConserv_DataNascita, 
                    RespConserv_Denominazione = db.RespConserv_Denominazione, 
                    RespConserv_DomFisc_ComuneStato = db.RespConserv_DomFisc_ComuneStato, 
                    RespConserv_DomFisc_Provincia = db.RespConserv_DomFisc_Provincia, 
                    RespConserv_DomFisc_FrazVia = db.RespConserv_DomFisc_FrazVia, 
                    RespConserv_DomFisc_NumCivico = db.RespConserv_DomFisc_NumCivico, 
                    RespConserv_DomFisc_Cap = db.RespConserv_DomFisc_Cap, 
                    IntermediarioTrasm_Usato = db.IntermediarioTrasm_Usato == "I" ? true : false, 
                    IntermediarioTrasm_CodFisc = db.IntermediarioTrasm_CodFisc, 
                    IntermediarioTrasm_NumIscrCaf = db.IntermediarioTrasm_NumIscrCaf, 
                    IntermediarioTrasm_ImpegnoTrasm = db.IntermediarioTrasm_ImpegnoTrasm.ToString(), 
                    IntermediarioTrasm_DataImpegno = db.IntermediarioTrasm_DataImpegno, 
                    LuogoCons_ComuneStato = db.LuogoCons_ComuneStato, 
                    LuogoCons_Provincia = db.LuogoCons_Provincia, 
                    LuogoCons_FrazVia = db.LuogoCons_FrazVia, 
                    LuogoCons_NumCivico = db.LuogoCons_NumCivico, 
                    LuogoCons_Cap = db.LuogoCons_Cap, 
                    Codice = db.Codice, 
                    Descrizione = db.Descrizione, 
                    DatiTrasm_SoggettoObbTrasm = db.DatiTrasm_SoggettoObbTrasm, 
                    RespFormPdV_CodFiscale = db.RespFormazPdV_CodFiscale, 
                    RespFormPdV_Cognome = db.RespFormazPdV_Cognome, 
                    RespFormPdV_Nome = db.RespFormazPdV_Nome, 
                    TitContab_RelevantDocument = db.TitContab_RelevantDocument, 
                    RespConserv_RelevantDocument = db.RespConserv_RelevantDocument, 
                    AutorizedSigned_CodFiscale = db.AutorizedSigned_CodFiscale, 
                    AutorizedSigned_TipoSoggetto = db.AutorizedSigned_TipoSoggetto, 
                    AutorizedSigned_Cognome = db.AutorizedSigned_Cognome, 
                    AutorizedSigned_Nome = db.AutorizedSigned_Nome, 
                    AutorizedSigned_Sesso = db.AutorizedSigned_Sesso, 
                    AutorizedSigned_ComuneStatoNascita = db.AutorizedSigned_ComuneStatoNascita, 
                    AutorizedSigned_Provincia = db.AutorizedSigned_Provincia, 
                    AutorizedSigned_Denominazione = db.AutorizedSigned_Denominazione, 
                    AutorizedSigned_DomFisc_ComuneStato = db.AutorizedSigned_DomFisc_ComuneStato, 
                    AutorizedSigned_DomFisc_Provincia = db.AutorizedSigned_DomFisc_Provincia, 
                    AutorizedSigned_DomFisc_FrazVia = db.AutorizedSigned_DomFisc_FrazVia, 
                    AutorizedSigned_DomFisc_NumCivico = db.AutorizedSigned_DomFisc_NumCivico, 
                    AutorizedSigned_DomFisc_Cap = db.AutorizedSigned_DomFisc_Cap, 
                    AutorizedSigned_RelevantDocument = db.AutorizedSigned_RelevantDocument, 
                    AutorizedSigned_Role = db.AutorizedSigned_Role, 
                    AutorizedSigned_DataNascita = db.AutorizedSigned_DataNascita, 
                    TitContab_Role = db.TitContab_Role, 
                    TitContab_CodiceUnivoco = db.TitContab_CodiceUnivoco, 
                    TitContab_RelevantDocument_NomeFile = db.TitContab_RelevantDocument_NomeFile, 
                    AutorizedSigned_RelevantDocument_NomeFile = db.AutorizedSigned_RelevantDocument_NomeFile, 
                    RespConserv_RelevantDocument_NomeFile = db.RespConserv_RelevantDocument_NomeFile
                };
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: builds a new data record from the current properties, writing true as
        /// "S" or "I" and false as "N", and converting IntermediarioTrasm_ImpegnoTrasm with
        /// Convert.ToInt16. A null string converts to 0, "0" to 0, while "abc" or "70000" throws.
        /// The exception is logged and null returned; the caller's .Insert(), .Update() or
        /// .Delete() on that null then lands in the caller's own catch and yields -1.
        /// </summary>
        private AS_ZalveNix_AnagrafiDitte ValorizzaRecordByDB()
        {
            try
            {
                return new AS_ZalveNix_AnagrafiDitte()
                {
                    TitContab_CodFiscale = this.TitContab_CodFiscale, 
                    TitContab_PartitaIva = this.TitContab_PartitaIva,
                    TitContab_TipoSoggetto = this.TitContab_TipoSoggetto, 
                    TitContab_Cognome = this.TitContab_Cognome, 
                    TitContab_Nome = this.TitContab_Nome, 
                    TitContab_Sesso = this.TitContab_Sesso,
                    TitContab_ComuneStatoNascita = this.TitContab_ComuneStatoNascita, 
                    TitContab_Provincia = this.TitContab_Provincia, 
                    TitContab_DataNascita = this.TitContab_DataNascita, 
                    TitContab_Denominazione = this.TitContab_Denominazione,
                    TitContab_DomFisc_ComuneStato = this.TitContab_DomFisc_ComuneStato, 
                    TitContab_DomFisc_Provincia = this.TitContab_DomFisc_Provincia, 
                    TitContab_DomFisc_FrazVia = this.TitContab_DomFisc_FrazVia, 
                    TitContab_DomFisc_NumCivico = this.TitContab_DomFisc_NumCivico, 
                    TitContab_DomFisc_Cap = this.TitContab_DomFisc_Cap,
                    TitContab_FatturazioneElettronica = this.TitContab_FatturazioneElettronica==true?"S":"N" ,
                    RespConserv_CodFiscale = this.RespConserv_CodFiscale,
                    RespConserv_TipoSoggetto = this.RespConserv_TipoSoggetto, 
                    RespConserv_Cognome = this.RespConserv_Cognome, 
                    RespConserv_Nome = this.RespConserv_Nome, 
                    RespConserv_Sesso = this.RespConserv_Sesso,
                    RespConserv_ComuneStatoNascita = this.RespConserv_ComuneStatoNascita, 
                    RespConserv_Provincia = this.RespConserv_Provincia,  
                    RespConserv_DataNascita = this.RespConserv_DataNascita, 
                    RespConserv_Denominazione = this.RespConserv_Denominazione,
                    RespConserv_DomFisc_ComuneStato = this.RespConserv_DomFisc_ComuneStato, 
                    RespConserv_DomFisc_Provincia = this.RespConserv_DomFisc_Provincia, 
                    RespConserv_DomFisc_FrazVia = this.RespConserv_DomFisc_FrazVia, 
                    RespConserv_DomFisc_NumCivico = this.RespConserv_DomFisc_NumCivico, 
                    RespConserv_DomFisc_Cap = this.RespConserv_DomFisc_Cap,                    
                    IntermediarioTrasm_Usato = this.IntermediarioTrasm_Usato==true?"I":"N", 
                    IntermediarioTrasm_CodFisc = this.IntermediarioTrasm_CodFisc,
                    IntermediarioTrasm_NumIscrCaf = this.IntermediarioTrasm_NumIscrCaf, 
                    IntermediarioTrasm_ImpegnoTrasm = Convert.ToInt16(this.IntermediarioTrasm_ImpegnoTrasm),
                    IntermediarioTrasm_DataImpegno = this.IntermediarioTrasm_DataImpegno,
                    LuogoCons_ComuneStato = this.LuogoCons_ComuneStato,
                    LuogoCons_Provincia = this.LuogoCons_Provincia, 
                    LuogoCons_FrazVia = this.LuogoCons_FrazVia, 
                    LuogoCons_NumCivico = this.LuogoCons_NumCivico, 
                    LuogoCons_Cap = this.LuogoCons_Cap, 
                    Codice = this.Codice,
                    Descrizione = this.Descrizione,
                    DatiTrasm_SoggettoObbTrasm = this.DatiTrasm_SoggettoObbTrasm,
                    RespFormazPdV_CodFiscale = this.RespFormPdV_CodFiscale, 
                    RespFormazPdV_Cognome = this.RespFormPdV_Cognome, 
                    RespFormazPdV_Nome = this.RespFormPdV_Nome, 
                    TitContab_RelevantDocument = this.TitContab_RelevantDocument, 
                    RespConserv_RelevantDocument = this.RespConserv_RelevantDocument,
                    AutorizedSigned_CodFiscale = this.AutorizedSigned_CodFiscale, 
                    AutorizedSigned_TipoSoggetto = this.AutorizedSigned_TipoSoggetto, 
                    AutorizedSigned_Cognome = this.AutorizedSigned_Cognome, 
                    AutorizedSigned_Nome = this.AutorizedSigned_Nome, 
                    AutorizedSigned_Sesso = this.AutorizedSigned_Sesso,
                    AutorizedSigned_ComuneStatoNascita = this.AutorizedSigned_ComuneStatoNascita, 
                    AutorizedSigned_Provincia = this.AutorizedSigned_Provincia, 
                    AutorizedSigned_Denominazione = this.AutorizedSigned_Denominazione,
                    AutorizedSigned_DomFisc_ComuneStato = this.AutorizedSigned_DomFisc_ComuneStato, 
                    AutorizedSigned_DomFisc_Provincia = this.AutorizedSigned_DomFisc_Provincia, 
                    AutorizedSigned_DomFisc_FrazVia = this.AutorizedSigned_DomFisc_FrazVia, 
                    AutorizedSigned_DomFisc_NumCivico = this.AutorizedSigned_DomFisc_NumCivico, 
                    AutorizedSigned_DomFisc_Cap = this.AutorizedSigned_DomFisc_Cap, 
                    AutorizedSigned_RelevantDocument = this.AutorizedSigned_RelevantDocument,
                    AutorizedSigned_Role = this.AutorizedSigned_Role,
                    AutorizedSigned_DataNascita = this.AutorizedSigned_DataNascita,
                    TitContab_Role = this.TitContab_Role,
                    TitContab_CodiceUnivoco = this.TitContab_CodiceUnivoco,
                    TitContab_RelevantDocument_NomeFile = this.TitContab_RelevantDocument_NomeFile, 
                    AutorizedSigned_RelevantDocument_NomeFile = this.AutorizedSigned_RelevantDocument_NomeFile, 
                    RespConserv_RelevantDocument_NomeFile = this.RespConserv_RelevantDocument_NomeFile,
                };
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Returns true when no stored ditta other than Codice uses Descrizione. It walks the
        /// records returned by AS_ZalveNix_AnagrafiDitte.GetByDescrizione and fails on the first
        /// whose Codice differs from Codice.ToString(). Example: with "A01" stored as "Alfa",
        /// checking ("A01", "Alfa") gives true, so an update can keep its own description, while
        /// ("A02", "Alfa") gives false. The code comparison is exact, so "A01 " with a trailing
        /// space counts as a different code. An exception, such as a null Codice once a match
        /// exists, is logged and gives false.
        /// </summary>
        public static bool chekUnicitaDescrizione(object Codice, object Descrizione)
        {
            try
            {
                // How Descrizione is matched is decided by the data layer; this method only
                // compares codes.
                var collection = AS_ZalveNix_AnagrafiDitte.GetByDescrizione(Descrizione);
                // A null result and an empty collection both fall through to true.
                if (collection != null)
                    foreach (AS_ZalveNix_AnagrafiDitte db in collection)
                        if (db.Codice != Codice.ToString())
                            return false;

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "chekUnicitaDescrizione");
                return false;
            }
        }
        
        /// <summary>
        /// Overload that uses ClsFramework.CodiceDitta as dittaBus.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte GetByPreferitoAssociato()
        {
            return ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato(ClsFramework.CodiceDitta);
        }

        /// <summary>
        /// Wraps the data-layer lookup and returns the mapped object, null when no record comes
        /// back, or null after logging an exception, so null alone does not tell a missing record
        /// from an error.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte GetByPreferitoAssociato(string dittaBus)
        {
            try
            {
                var db = AS_ZalveNix_AnagrafiDitte.GetByPreferitoAssociato(dittaBus);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPreferitoAssociato");
                return null;
            }
        }

        /// <summary>
        /// Returns the mapped record for a code, or null both when the code is not found and after
        /// a logged exception. Valida relies on a null from here to accept a new code.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte GetByPk(object Codice)
        {
            try
            {
                var db = AS_ZalveNix_AnagrafiDitte.GetByPk(Codice);
                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }        
        }

        /// <summary>
        /// The result comes through the ref argument; the bool only reports whether an exception
        /// happened. With several matches, only the first is mapped and the rest are ignored.
        /// </summary>
        public static bool GetByDescrizione(string Descrizione, ref ClsASZalveNixAnagrafiDitte AnagrafiDitta)
        {
            try
            {
                var collection =  AS_ZalveNix_AnagrafiDitte.GetByDescrizione(Descrizione);
                // Cleared only after the lookup has returned, so if GetByDescrizione throws, the
                // caller's value stays in place and false comes back.
                AnagrafiDitta = null;
                if (collection != null)
                    if(collection.Count>0)
                        AnagrafiDitta = GetDB(collection[0]);
                else
                    AnagrafiDitta = null;

                // True whether or not a record was found; a null AnagrafiDitta means no match.
                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByDescrizione");
                return false;
            }        
        }

        /// <summary>
        /// First record with the given TitContab_CodFiscale, or null for no match or after a logged
        /// exception; when several ditte share the code, the data layer's order decides which one
        /// comes back.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte GetByTitContab_CodFiscale(string TitContab_CodFiscale)
        {
            try
            {
                var collection =  AS_ZalveNix_AnagrafiDitte.GetByTitContab_CodFiscale(TitContab_CodFiscale);
                if(collection != null)
                    if(collection.Count>0)
                        return GetDB(collection[0]);                
                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByTitContab_CodFiscale");
                return null;
            }        
        }

        /// <summary>
        /// Validates, which may also rewrite empty fields, then writes a new data record built from
        /// the properties. Returns -1 when validation fails or anything throws, otherwise the value
        /// returned by the data record's Insert.
        /// </summary>
        public int Insert()
        {
            try
            {
                // Valida must come first: besides rejecting bad input, it normalizes fields that
                // ValorizzaRecordByDB converts; for example, an empty
                // IntermediarioTrasm_ImpegnoTrasm becomes "0" so Convert.ToInt16 does not throw.
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Same flow as Insert but ending in the data record's Update. Valida still applies its
        /// IsNew checks, so IsNew has to be false for a stored row, or its own code is reported as
        /// already existing.
        /// </summary>
        public int Update()
        {
            try
            {
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Removes the ditta and the rows tied to its Codice in other tables. ValidaDelete runs
        /// first and can refuse; then each dependent group is fetched and deleted, and the record
        /// itself goes last. The return values of the dependent deletes are not examined, so only
        /// an exception stops the sequence, returning -1 with the deletions already made left in
        /// place. Otherwise the result is that of the data record's Delete.
        /// </summary>
        public int Delete()
        {
            try
            {
                // A refusal happens before anything is deleted, so a blocked delete leaves every
                // row untouched.
                if (!this.ValidaDelete()) return -1;

                // Each dependent lookup is null-checked before looping; an empty or null result
                // simply deletes nothing.
                var ce = ClsASZalveNixDitteDelegati.GetByCodiceDittaAS(this.Codice);
                if (ce != null) foreach (var del in ce) del.Delete();

                var providers = ClsFE_ProviderParametriValori.GetByDittaZalveNix(this.Codice);
                if (providers != null) foreach (var par in providers) par.Delete();

                var providersPdV = ClsFE_ProviderDittaImp.GetProviderByDitta(this.Codice);
                if (providersPdV != null) foreach (var par in providersPdV) par.Delete();

                // The FE_Parametri row is read directly from the model layer with the ditta code
                // as key, unlike the Cls wrappers used for the other groups.
                var FE_Param = Lanveren.Model.DB.FE_Parametri.GetByPk(this.Codice);
                if (FE_Param != null) FE_Param.Delete();

                var DitteBF = AS_ZalveNix_DitteBFDitteImpronta.GetBypar_CodiceAnagrafeDittaImprInf(this.Codice);
                if (DitteBF != null) foreach (var d in DitteBF) d.Delete();

                // The record to delete is rebuilt from the current properties through
                // ValorizzaRecordByDB, so this object's Codice identifies the row.
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Checks the record before Insert or Update and then fills empty fields in place.
        /// Rejections (code for new records, then description) come first, so a false from them
        /// leaves the object unchanged. Rejection messages go through GestException as
        /// INFORMAZIONE; exceptions are logged as ERRORE and also give false.
        /// </summary>
        public bool Valida()
        {
            try
            {
                // Code checks apply only to new records: Codice must be non-empty, and GetByPk on
                // the trimmed code must return null. Example: IsNew true and Codice "A01" already
                // stored gives "La ditta è già esistente." and false. The emptiness test uses the
                // untrimmed code, so "  " passes it and is then looked up as "".
                if (this.IsNew)
                {
                    if (string.IsNullOrEmpty(this.Codice))
                    {
                        Utility.ClsException.GestException("Inserire il codice ditta.", Utility.enumErrorType.INFORMAZIONE, "Valida");
                        return false;
                    }
                    else if (GetByPk(this.Codice.Trim()) != null)
                    {
                        Utility.ClsException.GestException("La ditta è già esistente.", Utility.enumErrorType.INFORMAZIONE, "Valida");
                        return false;
                    }
                }

                // A description is required for every save and must be unique across other codes,
                // as decided by chekUnicitaDescrizione. Because that method also returns false on
                // its own exceptions, an error there is reported with the "already used" message
                // too.
                if (string.IsNullOrEmpty(this.Descrizione))
                {
                    Utility.ClsException.GestException("La descrizione non è valorizzata.", Utility.enumErrorType.INFORMAZIONE, "Valida");
                    return false;
                }
                else if (!chekUnicitaDescrizione(this.Codice, this.Descrizione))
                {
                    Utility.ClsException.GestException("La descrizione è già stata utilizzata.", Utility.enumErrorType.INFORMAZIONE, "Valida");
                    return false;
                }

                // These three identifiers get a single space rather than staying empty, unlike the
                // fields below, which get ""; both null and "" become " ".
                if (string.IsNullOrEmpty(_TitContab_CodFiscale))
                    _TitContab_CodFiscale = " ";
                
                if (string.IsNullOrEmpty(_TitContab_PartitaIva))
                    _TitContab_PartitaIva = " ";

                if (string.IsNullOrEmpty(_TitContab_CodiceUnivoco))
                    _TitContab_CodiceUnivoco = " ";

                // Personal details are handled only when TipoSoggetto is exactly "F"; any other
                // value, including "" or "f", takes the else branch, which handles only
                // Denominazione. In the "F" branch, Cognome becomes " " while the other fields
                // become "".
                if (_TitContab_TipoSoggetto == "F")
                {
                    if (string.IsNullOrEmpty(_TitContab_Cognome))
                        _TitContab_Cognome = " ";

                    // Where a field is set to "" here, the only effect is that null becomes ""; an
                    // existing empty string stays as it is. The same pattern repeats through the
                    // rest of the method.
                    if (string.IsNullOrEmpty(_TitContab_Nome))
                        _TitContab_Nome = "";

                    if (string.IsNullOrEmpty(_TitContab_ComuneStatoNascita))
                        _TitContab_ComuneStatoNascita = "";

                    if (string.IsNullOrEmpty(_TitContab_Provincia))
                        _TitContab_Provincia = "";

                    // A missing birth date for an "F" subject is replaced by a fixed default date,
                    // so it is saved as a value rather than null.
                    if (!_TitContab_DataNascita.HasValue)
                        _TitContab_DataNascita = new DateTime(1900, 1, 1);
                }
                else
                    if (string.IsNullOrEmpty(_TitContab_Denominazione))
                        _TitContab_Denominazione = "";

                if (string.IsNullOrEmpty(_TitContab_DomFisc_ComuneStato))
                    _TitContab_DomFisc_ComuneStato = "";

                if (string.IsNullOrEmpty(_TitContab_DomFisc_Provincia))
                    _TitContab_DomFisc_Provincia = "";

                if (string.IsNullOrEmpty(_TitContab_DomFisc_FrazVia))
                    _TitContab_DomFisc_FrazVia = "";

                if (string.IsNullOrEmpty(_TitContab_DomFisc_NumCivico))
                    _TitContab_DomFisc_NumCivico = "";

                if (string.IsNullOrEmpty(_TitContab_DomFisc_Cap))
                    _TitContab_DomFisc_Cap = "";



                // Same rules for the RespConserv_ group: null becomes "", and the "F" branch also
                // sets the default birth date, but here Cognome gets "" rather than " ".
                if (string.IsNullOrEmpty(_RespConserv_CodFiscale))
                    _RespConserv_CodFiscale = "";

                if (_RespConserv_TipoSoggetto == "F")
                {
                    if (string.IsNullOrEmpty(_RespConserv_Cognome))
                        _RespConserv_Cognome = "";

                    if (string.IsNullOrEmpty(_RespConserv_Nome))
                        _RespConserv_Nome = "";

                    if (string.IsNullOrEmpty(_RespConserv_ComuneStatoNascita))
                        _RespConserv_ComuneStatoNascita = "";

                    if (string.IsNullOrEmpty(_RespConserv_Provincia))
                        _RespConserv_Provincia = "";

                    if (!_RespConserv_DataNascita.HasValue)
                        _RespConserv_DataNascita = new DateTime(1900, 1, 1);
                }
                else
                    if (string.IsNullOrEmpty(_RespConserv_Denominazione))
                        _RespConserv_Denominazione = "";

                if (string.IsNullOrEmpty(_RespConserv_DomFisc_ComuneStato))
                    _RespConserv_DomFisc_ComuneStato = "";

                if (string.IsNullOrEmpty(_RespConserv_DomFisc_Provincia))
                    _RespConserv_DomFisc_Provincia = "";

                if (string.IsNullOrEmpty(_RespConserv_DomFisc_FrazVia))
                    _RespConserv_DomFisc_FrazVia = "";

                if (string.IsNullOrEmpty(_RespConserv_DomFisc_NumCivico))
                    _RespConserv_DomFisc_NumCivico = "";

                if (string.IsNullOrEmpty(_RespConserv_DomFisc_Cap))
                    _RespConserv_DomFisc_Cap = "";



                // A null code is turned into "" only when IntermediarioTrasm_Usato is true.
                if (string.IsNullOrEmpty(_IntermediarioTrasm_CodFisc) && _IntermediarioTrasm_Usato)
                    _IntermediarioTrasm_CodFisc = "";

                // Runs regardless of IntermediarioTrasm_Usato, because ValorizzaRecordByDB always
                // converts this field: null or "" becomes "0", which converts to 0.
                if (string.IsNullOrEmpty(_IntermediarioTrasm_ImpegnoTrasm))
                    _IntermediarioTrasm_ImpegnoTrasm = "0";

                // The extra defaults and the numeric check apply only when
                // IntermediarioTrasm_Usato is true.
                if (_IntermediarioTrasm_Usato == true)
                {
                    if (string.IsNullOrEmpty(_IntermediarioTrasm_ImpegnoTrasm))
                        _IntermediarioTrasm_ImpegnoTrasm = "";

                    if (!_IntermediarioTrasm_DataImpegno.HasValue)
                        _IntermediarioTrasm_DataImpegno = new DateTime(1900, 1, 1);

                    if (!string.IsNullOrEmpty(_IntermediarioTrasm_ImpegnoTrasm))
                    {
                        ClsFunzioni.IsNumeric(_IntermediarioTrasm_ImpegnoTrasm);
                        // Convert.ToInt32 throws for text such as "12a", sending control to the
                        // catch, which logs an ERRORE and refuses the save; values that fit Int32
                        // pass here.
                        Convert.ToInt32(_IntermediarioTrasm_ImpegnoTrasm);
                    }

                    if (string.IsNullOrEmpty(_IntermediarioTrasm_NumIscrCaf))
                        _IntermediarioTrasm_NumIscrCaf = "";
                }

                // The LuogoCons_ fields have null turned into "" for every record, whatever the
                // subject types.
                if (string.IsNullOrEmpty(_LuogoCons_ComuneStato))
                    _LuogoCons_ComuneStato = "";

                if (string.IsNullOrEmpty(_LuogoCons_Provincia))
                    _LuogoCons_Provincia = "";

                if (string.IsNullOrEmpty(_LuogoCons_FrazVia))
                    _LuogoCons_FrazVia = "";

                if (string.IsNullOrEmpty(_LuogoCons_NumCivico))
                    _LuogoCons_NumCivico = "";

                if (string.IsNullOrEmpty(_LuogoCons_Cap))
                    _LuogoCons_Cap = "";

                // True means the object passed the checks and its fields are in the form
                // ValorizzaRecordByDB expects.
                return true;
            }
            catch (Exception ex)
            {
                // An exception, chiefly from the Int32 check above, is logged as ERRORE rather
                // than as an INFORMAZIONE message, and the save is refused; fields rewritten
                // before it keep their new values.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Refuses deletion while the ditta is still referenced: by a lot from
        /// ClsASLottiTestata.GetByCodiceDitta, by a FE_Consolle entry, or by NSO_Mail rows, checked
        /// in that order. Each refusal reports its own INFORMAZIONE message and returns false at
        /// the first match. An exception is logged as ERRORE and also gives false, so a check that
        /// fails to run never lets Delete proceed.
        /// </summary>
        public bool ValidaDelete()
        {
            try
            {
                // Null and empty collections both let the check continue; a single lot is enough
                // to block.
                var collectionLotti = ClsASLottiTestata.GetByCodiceDitta(this.Codice);
                if (collectionLotti != null)
                    if (collectionLotti.Count > 0)
                    {
                        Utility.ClsException.GestException("Attenzione non è possibile cancellare l'anagrafica ditta impronta informatica in quanto è associata ad almeno un lotto. Cancellazione non possibile.", Utility.enumErrorType.INFORMAZIONE, "ValidaDelete");
                        return false;
                    }

                collectionLotti = null;

                // Any non-null result blocks, without looking at its contents.
                var fc = FE_Consolle.GetByCodiceDittaZalveNixormatica(this.Codice);
                if (fc != null)
                {
                    Utility.ClsException.GestException("Attenzione non è possibile cancellare l'anagrafica ditta impronta informatica in quanto è associata ad una fattura elettronica. Cancellazione non possibile.", Utility.enumErrorType.INFORMAZIONE, "ValidaDelete");
                    return false;
                }

                var nso_mail_collection = NSO_Mail.GetAllCollectionByDittaZalveNix(this.Codice);
                // With the null-conditional, a null collection makes the comparison false, so only
                // a non-empty collection blocks.
                if (nso_mail_collection?.Count > 0)
                {
                    Utility.ClsException.GestException("Attenzione non è possibile cancellare l'anagrafica ditta impronta informatica perchè esistono una o più caselle di posta configurate per ordini NSO. Cancellazione non possibile.", Utility.enumErrorType.INFORMAZIONE, "ValidaDelete");
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValidaDelete");
            }
            // Reached only from the catch.
            return false;
        }

        /// <summary>
        /// Copies the properties listed below into a new object, except that the three documents
        /// and their file names are reset to null and "". Codice and Descrizione are copied too,
        /// although Duplica overwrites them. The new object keeps IsNew true from its field
        /// default, so inserting it goes through the new-code checks. Returns null after logging if
        /// copying throws.
        /// </summary>
        private ClsASZalveNixAnagrafiDitte Clone()
        {
            try
            {
                using (ClsASZalveNixAnagrafiDitte dest = new ClsASZalveNixAnagrafiDitte())
                {
                    dest.TitContab_CodFiscale = this.TitContab_CodFiscale;
                    dest.TitContab_PartitaIva = this.TitContab_PartitaIva;
                    dest.TitContab_TipoSoggetto = this.TitContab_TipoSoggetto;
                    dest.TitContab_Cognome = this.TitContab_Cognome;
                    dest.TitContab_Nome = this.TitContab_Nome;
                    dest.TitContab_Sesso = this.TitContab_Sesso;
                    dest.TitContab_ComuneStatoNascita = this.TitContab_ComuneStatoNascita;
                    dest.TitContab_Provincia = this.TitContab_Provincia;
                    dest.TitContab_DataNascita = this.TitContab_DataNascita;
                    dest.TitContab_Denominazione = this.TitContab_Denominazione;
                    dest.TitContab_DomFisc_ComuneStato = this.TitContab_DomFisc_ComuneStato;
                    dest.TitContab_DomFisc_Provincia = this.TitContab_DomFisc_Provincia;
                    dest.TitContab_DomFisc_FrazVia = this.TitContab_DomFisc_FrazVia;
                    dest.TitContab_DomFisc_NumCivico = this.TitContab_DomFisc_NumCivico;
                    dest.TitContab_DomFisc_Cap = this.TitContab_DomFisc_Cap;
                    dest.TitContab_FatturazioneElettronica = this.TitContab_FatturazioneElettronica;
                    dest.TitContab_Role = this.TitContab_Role;
                    dest.TitContab_CodiceUnivoco = this.TitContab_CodiceUnivoco;
                    dest.TitContab_RelevantDocument = null;
                    dest.TitContab_RelevantDocument_NomeFile = "";
                    dest.RespConserv_CodFiscale = this.RespConserv_CodFiscale;
                    dest.RespConserv_TipoSoggetto = this.RespConserv_TipoSoggetto;
                    dest.RespConserv_Cognome = this.RespConserv_Cognome;
                    dest.RespConserv_Nome = this.RespConserv_Nome;
                    dest.RespConserv_Sesso = this.RespConserv_Sesso;
                    dest.RespConserv_ComuneStatoNascita = this.RespConserv_ComuneStatoNascita;
                    dest.RespConserv_Provincia = this.RespConserv_Provincia;
                    dest.RespConserv_DataNascita = this.RespConserv_DataNascita;
                    dest.RespConserv_Denominazione = this.RespConserv_Denominazione;
                    dest.RespConserv_DomFisc_ComuneStato = this.RespConserv_DomFisc_ComuneStato;
                    dest.RespConserv_DomFisc_Provincia = this.RespConserv_DomFisc_Provincia;
                    dest.RespConserv_DomFisc_FrazVia = this.RespConserv_DomFisc_FrazVia;
                    dest.RespConserv_DomFisc_NumCivico = this.RespConserv_DomFisc_NumCivico;
                    dest.RespConserv_DomFisc_Cap = this.RespConserv_DomFisc_Cap;
                    dest.RespConserv_RelevantDocument = null;
                    dest.RespConserv_RelevantDocument_NomeFile = "";
                    dest.IntermediarioTrasm_Usato = this.IntermediarioTrasm_Usato;
                    dest.IntermediarioTrasm_CodFisc = this.IntermediarioTrasm_CodFisc;
                    dest.IntermediarioTrasm_NumIscrCaf = this.IntermediarioTrasm_NumIscrCaf;
                    dest.IntermediarioTrasm_ImpegnoTrasm = this.IntermediarioTrasm_ImpegnoTrasm;
                    dest.IntermediarioTrasm_DataImpegno = this.IntermediarioTrasm_DataImpegno;
                    dest.LuogoCons_ComuneStato = this.LuogoCons_ComuneStato;
                    dest.LuogoCons_Provincia = this.LuogoCons_Provincia;
                    dest.LuogoCons_FrazVia = this.LuogoCons_FrazVia;
                    dest.LuogoCons_NumCivico = this.LuogoCons_NumCivico;
                    dest.LuogoCons_Cap = this.LuogoCons_Cap;
                    dest.Codice = this.Codice;
                    dest.Descrizione = this.Descrizione;
                    dest.DatiTrasm_SoggettoObbTrasm = this.DatiTrasm_SoggettoObbTrasm;
                    dest.RespFormPdV_CodFiscale = this.RespFormPdV_CodFiscale;
                    dest.RespFormPdV_Cognome = this.RespFormPdV_Cognome;
                    dest.RespFormPdV_Nome = this.RespFormPdV_Nome;
                    dest.AutorizedSigned_CodFiscale = this.AutorizedSigned_CodFiscale;
                    dest.AutorizedSigned_TipoSoggetto = this.AutorizedSigned_TipoSoggetto;
                    dest.AutorizedSigned_Cognome = this.AutorizedSigned_Cognome;
                    dest.AutorizedSigned_Nome = this.AutorizedSigned_Nome;
                    dest.AutorizedSigned_Sesso = this.AutorizedSigned_Sesso;
                    dest.AutorizedSigned_ComuneStatoNascita = this.AutorizedSigned_ComuneStatoNascita;
                    dest.AutorizedSigned_Provincia = this.AutorizedSigned_Provincia;
                    dest.AutorizedSigned_DataNascita = this.AutorizedSigned_DataNascita;
                    dest.AutorizedSigned_Denominazione = this.AutorizedSigned_Denominazione;
                    dest.AutorizedSigned_DomFisc_ComuneStato = this.AutorizedSigned_DomFisc_ComuneStato;
                    dest.AutorizedSigned_DomFisc_Provincia = this.AutorizedSigned_DomFisc_Provincia;
                    dest.AutorizedSigned_DomFisc_FrazVia = this.AutorizedSigned_DomFisc_FrazVia;
                    dest.AutorizedSigned_DomFisc_NumCivico = this.AutorizedSigned_DomFisc_NumCivico;
                    dest.AutorizedSigned_DomFisc_Cap = this.AutorizedSigned_DomFisc_Cap;
                    dest.AutorizedSigned_RelevantDocument = null;
                    dest.AutorizedSigned_RelevantDocument_NomeFile = "";
                    dest.AutorizedSigned_Role = this.AutorizedSigned_Role;
                    
                    return dest;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex, Utility.enumErrorType.ERRORE, "Clone");
            }
            return null;
        }

        /// <summary>
        /// Creates a ditta with code CodiceNew from this one, using CodiceNew as its description as
        /// well, then copies this ditta's ClsFE_Parametri, if any, to the new code. Example:
        /// duplicating "A01" as "A02" inserts ditta "A02" described "A02", then a parameter row
        /// with DittaZalveNix "A02". The insert goes through Valida, so it fails if "A02" exists or
        /// if another ditta already has description "A02". If the ditta is inserted but the
        /// parameter insert fails, the new ditta stays and false comes back.
        /// </summary>
        public bool Duplica(string CodiceNew)
        {
            try
            {
                // If Clone returns null, the next line throws and the catch turns it into false.
                ClsASZalveNixAnagrafiDitte newRecord = Clone();
                newRecord.Codice = CodiceNew;
                newRecord.Descrizione = CodiceNew;
                // Insert returns -1 on a validation failure or an exception; any other value
                // counts as success here.
                if (newRecord.Insert() != -1)
                {
                    // Parameters are looked up by the source code; their absence is not an error,
                    // and the duplicate counts as done.
                    var par = ClsFE_Parametri.GetByPk(this.Codice);
                    if (par != null)
                    { 
                        // The copy is given the new code before the insert, so the source
                        // parameter row is left as it is.
                        var nPar = par.Clone();
                        nPar.DittaZalveNix = CodiceNew;
                        return nPar.Insert();
                    }
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Duplica");
                return false;
            }
        }

        /// <summary>
        /// Loads the ditte returned for ClsFramework.CodiceDitta and maps each with GetDB. A null
        /// source gives an empty collection, an exception gives null after logging, and a row that
        /// fails mapping adds a null entry, so callers must handle both a null collection and null
        /// items.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte_Collection GetAsDitteAssociate()
        {
            try
            {
                var collection = AS_ZalveNix_AnagrafiDitte.GetAsDitteAssociate(ClsFramework.CodiceDitta);
                ClsASZalveNixAnagrafiDitte_Collection vce = new ClsASZalveNixAnagrafiDitte_Collection();

                if (collection != null)
                    foreach (AS_ZalveNix_AnagrafiDitte db in collection)
                        vce.Add(GetDB(db));

                return vce;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAsDitteAssociate");
                return null;
            }
        }

        /// <summary>
        /// Same shape as GetAsDitteAssociate but over every record: an empty collection for a null
        /// source, null after a logged exception, and a null item for each row GetDB fails to map.
        /// </summary>
        public static ClsASZalveNixAnagrafiDitte_Collection GetAllCollection()
        {
            try
            {
                var collection = AS_ZalveNix_AnagrafiDitte.GetAllCollection();
                ClsASZalveNixAnagrafiDitte_Collection vce = new ClsASZalveNixAnagrafiDitte_Collection();

                if (collection != null)
                    foreach (AS_ZalveNix_AnagrafiDitte db in collection)
                        vce.Add(GetDB(db));

                return vce;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        #endregion
    }
}

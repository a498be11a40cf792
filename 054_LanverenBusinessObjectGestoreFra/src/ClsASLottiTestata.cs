/*
 * Manages one lot of documents kept for archiving, whose state moves from open ("A") to closed
 * ("C") to signed ("F"), and the operations that move it: reopening, closing after a long
 * validation of every document, and building the signed output folder with a digest file and an
 * index file. The properties mirror a Model.DB.AS_Lotti_Testata record, and GetDB and
 * ValorizzaRecordByDB copy between the two. Insert, Update and Delete pass through Valida or
 * ValidaCancellazione first. ChiudiLotto relies on ValidaChiusuraLotto, which writes a log file
 * and raises ElaborazioneLotto for progress. PreparaFirmaLotto runs ValidaFirmaLotto,
 * GeneraXmlFileImpronteCopiaFile and GeneraFileIndice in that order, because the index reuses the
 * file names and notifications gathered while copying. AllineamentoLotto chains reopen, close,
 * sign and prepare for a single lot, and most static helpers wrap a data-layer call, logging
 * failures and returning null, false or an empty result.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.ComponentModel;
using System.Xml.XPath;

using Lanveren.BusinessObject.GestoreFramework;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsASLottiTestata : Cls_Base
    {
        #region " Variabili "

        public static object senderStatico;
        const string NomeClasse = "ClsASLottiTestata";
        private int? _Codice;
        private string _CodiceDitta;
        private string _CodDescrittivo;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento = "";
        /// <summary>
        /// Lot state as the code uses it: "A" for open, "C" once ChiudiLotto has validated and
        /// closed the lot, and "F" once it is signed. ApriLotto brings a closed or signed lot back
        /// to "A" and clears the closing and signing results. ValidaCancellazione allows deletion
        /// only in "A", and ValidaFirmaLotto allows signing only in "C".
        /// </summary>
        private string _Stato;
        private DateTime? _DataCreazione;
        private DateTime? _DataChiusura;
        private DateTime? _DataFirma;
        /// <summary>
        /// Numeric range of the lot. ValidaChiusuraLotto writes it from the smallest and largest
        /// progressive numbers of the lot's documents, and 0 (set by Init and ApriLotto) means it
        /// has not been computed yet. Neighbouring lots read these values at their own closing: a
        /// following lot must start at FineProgressivo + 1, and a preceding lot must end at
        /// InizioProgressivo - 1.
        /// </summary>
        private int? _InizioProgressivo;
        private int? _FineProgressivo;
        /// <summary>
        /// Date counterpart of the numeric range, used when the document type checks progressives
        /// through from-date and to-date fields. Init and ApriLotto set both ends to the 1900 date,
        /// which stands for "not computed". The closing checks replace them with the earliest start
        /// and the latest end found among the documents.
        /// </summary>
        private DateTime? _InizioProgressivoData;
        private DateTime? _FineProgressivoData;
        /// <summary>
        /// Value that every document's first break field (the type's first CampoRottura field) must
        /// hold for the lot to close. The comparison is trimmed and case-insensitive.
        /// _ValoreCampoRottura2 plays the same role for the second break field. Both values also
        /// narrow the search for the previous and next lot when the type has
        /// CampoControlloProgrLottoPrecedenti fields.
        /// </summary>
        private string _ValoreCampoRottura = "";
        private string _CodSupportoArchiviazioneMassa = "";
        private string _Note = "";
        private string _ValoreCampoRottura2 = "";

        /// <summary>
        /// When true, closing skips comparing this lot's first and last progressive with the
        /// neighbouring lots. _SaltaControlliProgrInLotto skips the gap, duplicate and overlap
        /// checks inside the lot. _SaltaControlliFirmaValida skips the certificate expiry check. In
        /// the database all three are stored as "S" or "N".
        /// </summary>
        private bool _SaltaControlliProgrConAltriLotti;
        private string _NomeXmlPerInvioAPostel = "";
        private bool _RespintoDaPostel;
        /// <summary>
        /// Tax year against which ValidaChiusuraLotto checks each document's validity-date fields.
        /// How far a document year may drift from it depends on the AnniPrecedentiChiusuraLotti
        /// parameter and on whether the company record uses an intermediary.
        /// </summary>
        private short? _AnnoImpostaZalveNix;
        /// <summary>
        /// Key of the ClsASZalveNixAnagrafiDitte record whose tax code, VAT number and name are
        /// written into the index file. ChekDittaZalveNixormatica refuses to sign when that record
        /// is missing or has blank values.
        /// </summary>
        private string _CodiceAnagraficaDittaZalveNix = "";
        private bool _SaltaControlliProgrInLotto;
        private bool _SaltaControlliFirmaValida;
        private string _StatoDocEasy;
        private string _ScartiDocEasy;
        private string _NomePacchettoVersamentoArancia;
        private string _NomeRapportoVersamentoArancia;
        private string _StatoArancia;
        private string _RdVArancia;
        
        private string _PDV_Codice;
        private string _PDV_VersioneSoftware;
        private string _PDV_ProduttoreSoftware ;
        private DateTime? _PDV_DataCreazione;
        private string _PDV_Stato;
        private string _PDV_utente;
        private string _PDV_Produttore_Nome;
        private string _PDV_Produttore_CodFiscale;
        private string _PDV_Destinatario_Nome;
        private string _PDV_Destinatario_CodFiscale;
        private string _PDA_Codice;
        private string _PDA_VersioneSoftware;
        private string _PDA_ProduttoreSoftware;
        private DateTime? _PDA_DataCreazione;
        /// <summary>
        /// Before saving, Valida turns a null or empty value into a single space.
        /// ValidaAperturaLotto refuses to reopen a lot whose value equals the text of
        /// StatoPacchettoVersato.PacchettoArchiviato.
        /// </summary>
        private string _PDA_Stato;
        private string _PDA_utente;
        private string _PDA_ResponsabileConservazione_Nome;
        private string _PDA_PDA_ResponsabileConservazione_CodFiscale;

        /// <summary>
        /// Init sets both dates to DateTime's default value, which lies below the 1900 date. Valida
        /// lifts any earlier value up to that date before each save, so a new lot is stored with
        /// the 1900 date in both fields.
        /// </summary>
        private DateTime? _DataUltimaVerificaIntegrita;
        private DateTime? _DataUltimaModifica;

        private string _PDA_Versione;

        private int? _ID_LavorazioneFenberia;
        private string _StatoFenberia;
        private string _RdVFenberia;
        

        private string _PDA_ID = "";
        private string _PDA_NomeFilePIndex = "";
        /// <summary>
        /// Not copied by GetDB or ValorizzaRecordByDB, so it never reaches or comes from the
        /// database and starts false on every lot loaded here.
        /// </summary>
        public bool bSelezionato { get; set; }

        #endregion

        #region " Costruttori "

        /// <summary>
        /// Both constructors call Init, so every instance, including those built by GetDB before
        /// the record values are copied in, starts as an open lot with the defaults set there.
        /// </summary>
        public ClsASLottiTestata()
        {
            Init();
        }

        public ClsASLottiTestata(object sender)
            : base(sender)
        {
            Init();
        }

        /// <summary>
        /// Puts the object into the shape of a new open lot. State is "A" and the creation time is
        /// now. The numeric range is 0 and the date range is the 1900 date. Every skip flag and
        /// RespintoDaPostel is false. The Fenberia state and RdV are blank, with job id 0. GetDB
        /// overwrites all of these with the record's values right after, so the defaults matter
        /// only for lots created in code.
        /// </summary>
        public void Init()
        {
            Stato = "A";
            DataCreazione = DateTime.Now;
            InizioProgressivo = 0;
            FineProgressivo = 0;
            // The 1900 date is the "no date progressive" value. The date checks in
            // ValidaChiusuraLotto overwrite it when the document type uses date progressives.
            InizioProgressivoData = DateTime.Parse("01/01/1900");
            FineProgressivoData = DateTime.Parse("01/01/1900");
            RespintoDaPostel = false;
            SaltaControlliProgrConAltriLotti = false;
            DateTime dt = DateTime.Now;
            // The tax year defaults to the current year. Valida rejects a null
            // AnnoImpostaZalveNix, so a value must always be present before Insert or Update.
            AnnoImpostaZalveNix = Convert.ToInt16(dt.Year);
            // The company comes from the framework's current company at construction time. Insert
            // falls back to the same value again if CodiceDitta was cleared before saving.
            CodiceDitta = ClsFramework.CodiceDitta;
            SaltaControlliProgrInLotto = false;
            SaltaControlliFirmaValida = false;
            // DateTime's default value lies far below the 1900 date, so Valida replaces both of
            // these dates on the first save.
            dt = new DateTime();
            DataUltimaVerificaIntegrita = dt;
            dt = new DateTime();
            DataUltimaModifica = dt;
            StatoFenberia = "";
            ID_LavorazioneFenberia = 0;
            RdVFenberia = "";
        }

        #endregion

        #region " Proprieta' "

        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        public string CodDescrittivo
        {
            get { return _CodDescrittivo; }
            set { _CodDescrittivo = value; }
        }
        public int? TipoDocumento
        {
            get { return _TipoDocumento; }
            set { _TipoDocumento = value; }
        }
        public string ClasseRaggruppamento
        {
            get { return _ClasseRaggruppamento; }
            set { _ClasseRaggruppamento = value; }
        }
        public string Stato
        {
            get { return _Stato; }
            set { _Stato = value; }
        }
        public DateTime? DataCreazione
        {
            get { return _DataCreazione; }
            set { _DataCreazione = value; }
        }
        /// <summary>
        /// Text view of DataCreazione. Both directions go through TnetConvert, so the text format
        /// is whatever TnetConvert produces and accepts. DataChiusura_Str, DataFirma_Str and the
        /// two progressive-date _Str properties work the same way.
        /// </summary>
        public string DataCreazione_Str
        {
            get { return TnetConvert.ToDataString(_DataCreazione); }
            set { _DataCreazione = TnetConvert.ToDatetimeOrNull(value); }
        }
        public DateTime? DataChiusura
        {
            get { return _DataChiusura; }
            set { _DataChiusura = value; }
        }
        public string DataChiusura_Str
        {
            get { return TnetConvert.ToDataString(_DataChiusura); }
            set { _DataChiusura = TnetConvert.ToDatetimeOrNull(value); }
        }
        public DateTime? DataFirma
        {
            get { return _DataFirma; }
            set { _DataFirma = value; }
        }
        public string DataFirma_Str
        {
            get { return TnetConvert.ToDataString(_DataFirma); }
            set { _DataFirma = TnetConvert.ToDatetimeOrNull(value); }
        }
        public int? InizioProgressivo
        {
            get { return _InizioProgressivo; }
            set { _InizioProgressivo = value; }
        }
        public int? FineProgressivo
        {
            get { return _FineProgressivo; }
            set { _FineProgressivo = value; }
        }
        public DateTime? InizioProgressivoData
        {
            get { return _InizioProgressivoData; }
            set { _InizioProgressivoData = value; }
        }
        public string InizioProgressivoData_Str
        {
            get { return TnetConvert.ToDataString(_InizioProgressivoData); }
            set { _InizioProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
        }
        public DateTime? FineProgressivoData
        {
            get { return _FineProgressivoData; }
            set { _FineProgressivoData = value; }
        }
        public string FineProgressivoData_Str
        {
            get { return TnetConvert.ToDataString(_FineProgressivoData); }
            set { _FineProgressivoData = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string ValoreCampoRottura
        {
            get { return _ValoreCampoRottura; }
            set { _ValoreCampoRottura = value; }
        }
        public string CodSupportoArchiviazioneMassa
        {
            get { return _CodSupportoArchiviazioneMassa; }
            set { _CodSupportoArchiviazioneMassa = value; }
        }
        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }
        public string ValoreCampoRottura2
        {
            get { return _ValoreCampoRottura2; }
            set { _ValoreCampoRottura2 = value; }
        }
        public bool SaltaControlliProgrConAltriLotti
        {
            get { return _SaltaControlliProgrConAltriLotti; }
            set { _SaltaControlliProgrConAltriLotti = value; }
        }
        public string NomeXmlPerInvioAPostel
        {
            get { return _NomeXmlPerInvioAPostel; }
            set { _NomeXmlPerInvioAPostel = value; }
        }
        public bool RespintoDaPostel
        {
            get { return _RespintoDaPostel; }
            set { _RespintoDaPostel = value; }
        }
        public short? AnnoImpostaZalveNix
        {
            get { return _AnnoImpostaZalveNix; }
            set { _AnnoImpostaZalveNix = value; }
        }
        public string CodiceAnagraficaDittaZalveNix
        {
            get { return _CodiceAnagraficaDittaZalveNix; }
            set { _CodiceAnagraficaDittaZalveNix = value; }
        }
        public bool SaltaControlliProgrInLotto
        {
            get { return _SaltaControlliProgrInLotto; }
            set { _SaltaControlliProgrInLotto = value; }
        }
        public bool SaltaControlliFirmaValida
        {
            get { return _SaltaControlliFirmaValida; }
            set { _SaltaControlliFirmaValida = value; }
        }
        /// <summary>
        /// Code of the Naturay lot this lot went into (null when none); not stored with the header.
        /// </summary>
        public int? CodiceLottoNaturay { get; set; }

        public string StatoDocEasy
        {
            get { return _StatoDocEasy; }
            set { _StatoDocEasy = value; }
        }
        public string ScartiDocEasy
        {
            get { return _ScartiDocEasy; }
            set { _ScartiDocEasy = value; }
        }
        public string NomePacchettoVersamentoArancia
        {
            get { return _NomePacchettoVersamentoArancia; }
            set { _NomePacchettoVersamentoArancia = value; }
        }
        public string NomeRapportoVersamentoArancia
        {
            get { return _NomeRapportoVersamentoArancia; }
            set { _NomeRapportoVersamentoArancia = value; }
        }
        public string StatoArancia
        {
            get { return _StatoArancia; }
            set { _StatoArancia = value; }
        }
        public string RdVArancia
        {
            get { return _RdVArancia; }
            set { _RdVArancia = value; }
        }
        public string PDV_Codice
        {
            get { return _PDV_Codice; }
            set { _PDV_Codice = value; }
        }
        public string PDV_VersioneSoftware
        {
            get { return _PDV_VersioneSoftware; }
            set { _PDV_VersioneSoftware = value; }
        }
        public string PDV_ProduttoreSoftware
        {
            get { return _PDV_ProduttoreSoftware; }
            set { _PDV_ProduttoreSoftware = value; }
        }
        public DateTime? PDV_DataCreazione
        {
            get { return _PDV_DataCreazione; }
            set { _PDV_DataCreazione = value; }
        }
        public string PDV_Stato
        {
            get { return _PDV_Stato; }
            set { _PDV_Stato = value; }
        }
        public string PDV_utente
        {
            get { return _PDV_utente; }
            set { _PDV_utente = value; }
        }
        public string PDV_Produttore_Nome
        {
            get { return _PDV_Produttore_Nome; }
            set { _PDV_Produttore_Nome = value; }
        }
        public string PDV_Produttore_CodFiscale
        {
            get { return _PDV_Produttore_CodFiscale; }
            set { _PDV_Produttore_CodFiscale = value; }
        }
        public string PDV_Destinatario_Nome
        {
            get { return _PDV_Destinatario_Nome; }
            set { _PDV_Destinatario_Nome = value; }
        }
        public string PDV_Destinatario_CodFiscale
        {
            get { return _PDV_Destinatario_CodFiscale; }
            set { _PDV_Destinatario_CodFiscale = value; }
        }
        public string PDA_Codice
        {
            get { return _PDA_Codice; }
            set { _PDA_Codice = value; }
        }
        public string PDA_VersioneSoftware
        {
            get { return _PDA_VersioneSoftware; }
            set { _PDA_VersioneSoftware = value; }
        }
        public string PDA_ProduttoreSoftware
        {
            get { return _PDA_ProduttoreSoftware; }
            set { _PDA_ProduttoreSoftware = value; }
        }
        public DateTime? PDA_DataCreazione
        {
            get { return _PDA_DataCreazione; }
            set { _PDA_DataCreazione = value; }
        }
        public string PDA_Stato
        {
            get { return _PDA_Stato; }
            set { _PDA_Stato = value; }
        }
        public string PDA_utente
        {
            get { return _PDA_utente; }
            set { _PDA_utente = value; }
        }
        public string PDA_ResponsabileConservazione_Nome
        {
            get { return _PDA_ResponsabileConservazione_Nome; }
            set { _PDA_ResponsabileConservazione_Nome = value; }
        }
        public string PDA_PDA_ResponsabileConservazione_CodFiscale
        {
            get { return _PDA_PDA_ResponsabileConservazione_CodFiscale; }
            set { _PDA_PDA_ResponsabileConservazione_CodFiscale = value; }
        }

        public DateTime? DataUltimaVerificaIntegrita
        {
            get { return _DataUltimaVerificaIntegrita; }
            set { _DataUltimaVerificaIntegrita = value; }
        }

        public DateTime? DataUltimaModifica
        {
            get { return _DataUltimaModifica; }
            set { _DataUltimaModifica = value; }
        }

        public int? ID_LavorazioneFenberia
        {
            get { return _ID_LavorazioneFenberia; }
            set { _ID_LavorazioneFenberia = value; }
        }
        public string StatoFenberia
        {
            get { return _StatoFenberia; }
            set { _StatoFenberia = value; }
        }
        public string RdVFenberia
        {
            get { return _RdVFenberia; }
            set { _RdVFenberia = value; }
        }
        public string PDA_Versione
        {
            get { return _PDA_Versione; }
            set { _PDA_Versione = value; }
        }
        public string PDA_ID
        {
            get { return _PDA_ID; }
            set { _PDA_ID = value; }
        }
        public string PDA_NomeFilePIndex
        {
            get { return _PDA_NomeFilePIndex; }
            set { _PDA_NomeFilePIndex = value; }
        }

        #endregion

        #region " Metodi Statici "

        #region " Sost "

        /// <summary>
        /// Returns true when the data layer returns at least one row of SDI notifications without a
        /// file name for the lot. A null table, an empty table and a failing query all return
        /// false, the last one after logging. So false alone does not tell apart a lot without such
        /// notifications from a failed lookup.
        /// </summary>
        public static bool ChekNotificheSDISenzaNomefile(Object codLotto)
        {
            try
            {                
                DataTable dtb = Model.DB.AS_Lotti_Testata.GetNotificheSDISenzaNomefile(codLotto);
                if (dtb == null || dtb.Rows.Count == 0)
                    return false;

                return true;
            }
            catch (Exception ec)
            {
                ClsException.GestException(ec.ToString(), enumErrorType.ERRORE, "ChekNotificheSDISenzaNomefile");
                return false;
            }
        }



        /// <summary>
        /// The three Fenberia updates swallow every exception silently. A failed write leaves the
        /// stored state unchanged, with no log and no error returned.
        /// </summary>
        public static void UpdateStatoFenberia(Object par_StatoFenberia, Object par_codiceLotto)
        {
            try
            {
                Model.DB.AS_Lotti_Testata.UpdateStatoFenberia(par_StatoFenberia, par_codiceLotto);
            }
            catch { }
        }

        public static void UpdateRdVFenberia(Object par_RdVFenberia, Object par_codiceLotto)
        {
            try
            {
                Model.DB.AS_Lotti_Testata.UpdateRdVFenberia(par_RdVFenberia, par_codiceLotto);
            }
            catch { }
        }

        /// <summary>
        /// Sets the Fenberia job id and its state in a single call. Like the two updates above, it
        /// ignores any exception, so a failed write leaves the stored values as they were.
        /// </summary>
        public static void UpdateStatoFenberiaIniziale(Object par_ID_LavorazioneFenberia, Object par_StatoFenberia, Object par_codiceLotto)
        {
            try
            {
                Model.DB.AS_Lotti_Testata.UpdateStatoFenberiaIniziale(par_ID_LavorazioneFenberia, par_StatoFenberia, par_codiceLotto);
            }
            catch { }
        }

        /// <summary>
        /// The Fenberia getters return an empty string on failure, which is the same value as a blank
        /// field.
        /// </summary>
        public static string GetID_LavorazioneFenberia(Object par_Codice)
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetID_LavorazioneFenberia(par_Codice);
            }
            catch
            {
                return "";
            }
        }

        public static string GetRdVFenberia(Object par_Codice)
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetRdVFenberia(par_Codice);
            }
            catch
            {
                return "";
            }
        }

        public static string GetStatoFenberia(Object par_Codice)
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetStatoFenberia(par_Codice);
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// The three list helpers share one rule: on failure they log the exception through
        /// ClsException and return an empty list, never null. Callers can therefore iterate the
        /// result without a null check, but they cannot tell an empty answer from a failed query.
        /// </summary>
        public static List<string> GetTipiArancia()
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetTipiArancia();
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "GetTipiArancia");
                return new List<string>();
            }
        }

        public static List<string> GetAnniLotti()
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetAnniLotti();
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "GetAnniLotti");
                return new List<string>();
            }
        }

        public static List<string> GetTipiWS()
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetTipiWS();
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "GetTipiWS");
                return new List<string>();
            }
        }

        /// <summary>
        /// The return value only says whether the query ran; the actual answer arrives in
        /// bFindNotifiche. Any failure appends the exception text to errore rather than replacing
        /// it, so one string can collect errors from several lots. That includes a lot with no
        /// Codice yet, where Codice.Value throws.
        /// </summary>
        public bool bLottoConFattureElettronicheConNotificheSDI(ref bool bFindNotifiche, ref string errore)
        {
            try
            {
                bFindNotifiche = Model.DB.AS_Lotti_Testata.bLottoConFattureElettronicheConNotificheSDI(Codice.Value);
                return true;
            }
            catch (Exception ec)
            {
                errore += ec?.ToString();                
                return false;
            }
        }

        #endregion

        /// <summary>
        /// Each filter arrives as a pair of a filter-kind value and the value to match. Ranges come
        /// as from/to pairs, such as DataCreazione and DataCreazioneA. All of them go unchanged to
        /// the data layer, together with the framework's current company code, so the result is
        /// always limited to that company.
        /// </summary>
        public static ClsASLottiTestata_Collection GetAllCollectionByFiltri(object tipoFiltroCodice, object codice, object tipoFiltroStato, object Stato,
         object tipoFiltroStatoConservazione, object StatoConservazione, object tipoFiltroStatoFenberia, object StatoFenberia,
         object tipoFiltroStatoArancia, object StatoArancia, object tipoFiltroTipoDocumento, object TipoDocumento,
         object tipoFiltroDataCreazione, object DataCreazione, object DataCreazioneA,
         object tipoFiltroDataFirma, object DataFirma, object DataFirmaA,
         object tipoFiltroDataChiusura, object DataChiusura, object ChiusuraA,
         object tipoFiltroDittaImpronta, object DittaImpronta,
         object tipoFiltroAnno, object Anno, object AnnoA,
         object tipoFiltroClasse, object Classe)
        {
            try
            {
                var coll = Model.DB.AS_Lotti_Testata.GetAllCollectionByFiltri(ClsFramework.CodiceDitta, tipoFiltroCodice, codice, tipoFiltroStato, Stato,
                    tipoFiltroStatoConservazione, StatoConservazione, tipoFiltroStatoFenberia, StatoFenberia,
                    tipoFiltroStatoArancia, StatoArancia,tipoFiltroTipoDocumento,TipoDocumento,
                    tipoFiltroDataCreazione, DataCreazione, DataCreazioneA,
                    tipoFiltroDataFirma, DataFirma, DataFirmaA,
                    tipoFiltroDataChiusura, DataChiusura, ChiusuraA,
                    tipoFiltroDittaImpronta, DittaImpronta,
                    tipoFiltroAnno, Anno, AnnoA,
                    tipoFiltroClasse, Classe);

                // Returns an empty collection when nothing matches but null when the query throws,
                // so callers have to handle both. A record that GetDB fails to copy is added as
                // null.
                ClsASLottiTestata_Collection tmpColl = new ClsASLottiTestata_Collection();
                if (coll != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in coll)
                        tmpColl.Add(GetDB(db));
                }
                return tmpColl;
            }
            catch (Exception ec)
            {
                ClsException.GestException(ec.ToString(), enumErrorType.ERRORE, "GetAllCollectionByFiltri");
                return null;
            }
        }

        public static List<int> GetAnnoImposta()
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetAnnoImposta();
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "GetAnnoImposta");
                return new List<int>(); ;
            }
        }

        /// <summary>
        /// Lots not yet processed for the given year and the current company. On failure it returns
        /// an empty DataTable, so row loops simply run zero times.
        /// </summary>
        public static DataTable GetLottiNonElborati(int Anno)
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.GetLottiNonElborati(Anno, ClsFramework.CodiceDitta);
            }
            catch (Exception err)
            {
                ClsException.GestException(err.ToString(), enumErrorType.ERRORE, "GetLottiNonElborati");
                return new DataTable(); ;
            }
        }

        /// <summary>
        /// Runs the whole cycle for one lot. It finds the base folder for signed lots, loads the
        /// lot, moves any existing output folder aside as a backup, then reopens and closes the
        /// lot, signing unsigned documents if the first close returns them. It then prepares the
        /// signed folder, signs FileImpronte.xml into a .p7m, marks the lot "F" and deletes the
        /// backup. It returns true only when every step succeeds. stopElaborazione is raised only
        /// when the base folder is missing or the final signature fails, telling a caller that
        /// loops over lots to stop instead of moving on.
        /// </summary>
        public static bool AllineamentoLotto(int CodLottoDaElaborare, string PathLog, int idCertificatoFirma, ClsDigitalSign objDigitalSign, ref bool stopElaborazione, ref string Log)
        {
            stopElaborazione = false;
            string Errore = "";
            string lLog = "Inizio Elaborazione  Cod Lotto: " + CodLottoDaElaborare.ToString();
            Log += lLog;
            try
            {
                // Cerchiamo la cartella LottiFirmati
                string Path = ClsASFDParametri.getCartellaBaseLottiFirmati(out Errore);
                // Without a base folder nothing can be written for any lot. This is one of the two
                // failures that set stopElaborazione.
                if (Errore != string.Empty)
                {
                    lLog += "PathLottiFirmati non trovato" + Environment.NewLine;
                    Log += lLog;
                    Lanveren.BusinessObject.Utilities.Utility.ClsDebug.ScriviLog(PathLog, lLog);
                    stopElaborazione = true;
                    return false;
                }

                // Carichiamo il lotto da elaborare
                ClsASLottiTestata lottoDaAllineare = new ClsASLottiTestata();
                // GetByPk returns null both for a missing lot and for a failed read, and both end
                // up here.
                lottoDaAllineare = ClsASLottiTestata.GetByPk(CodLottoDaElaborare);
                if (lottoDaAllineare == null)
                {
                    lLog += "Lotto non trovato" + Environment.NewLine;
                    Log += lLog;
                    ClsDebug.ScriviLog(PathLog, lLog);
                    return false;
                }
                lLog += "' Descrizione Lotto: '" + lottoDaAllineare.CodDescrittivo + "'" + Environment.NewLine;
                Log = lLog;
                ClsDebug.ScriviLog(PathLog, lLog);


                // These folder names must match ValidaFirmaLotto, which builds the same
                // Lotto_<CodDescrittivo> folder under the same base and refuses to sign if it
                // already exists. Moving it away first is what lets PreparaFirmaLotto create it
                // again. For CodDescrittivo "L12" the folders are Lotto_L12 and BACK_Lotto_L12.
                string nomeDirLotto = "Lotto_" + lottoDaAllineare.CodDescrittivo;
                string destPathDataLotto = Path + @"\" + nomeDirLotto;
                string destPathDataLottoBackUp = Path + @"\BACK_" + nomeDirLotto;

                // BACK UP
                if (ClsGestoreFiles.EsistenzaCartella(destPathDataLotto, true))
                {
                    try
                    {
                        // If the move fails, the lot has not been touched yet, so the method
                        // returns before reopening it.
                        ClsGestoreFiles.MoveFile(destPathDataLotto, destPathDataLottoBackUp, TipoImpersonator.Tutto);
                    }
                    catch (Exception ex)
                    {
                        lLog = "Non è stato possibile fare la copia di back up del lotto. Err: " + ex.ToString() + Environment.NewLine;
                        Log += lLog;
                        ClsDebug.ScriviLog(PathLog, lLog);
                        return false;
                    }
                }

                // Apriamo il lotto
                string Err = "";
                // ApriLotto refuses a lot whose state is already "A", so this step fails for a lot
                // that was never closed or signed.
                if (!lottoDaAllineare.ApriLotto(out Err))
                {
                    lLog = "Non è stato possibile aprire il lotto. Err: " + Err + Environment.NewLine;
                    Log += lLog;
                    ClsDebug.ScriviLog(PathLog, lLog);
                    return false;
                }

                List<Lanveren.BusinessObject.Utilities.Utility.Documento> DocNonFirmati = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                // FileNonFirmati goes into ChiudiLotto's by-ref log-path parameter. The first call
                // fills it with a new log file name and the second call below reuses it, so both
                // close attempts write to the same log.
                string FileNonFirmati = "";

                // Chiudiamo il lotto
                if (!lottoDaAllineare.ChiudiLotto(out DocNonFirmati, ref FileNonFirmati, out Err))
                {
                    // A failed close returns unsigned documents only when the
                    // CreazioneXmlPostelInChiusuraLotti parameter is on. They are signed here only
                    // if the user has the FirmaDigitale module. Otherwise, as with any other close
                    // failure, execution falls through to the second close attempt below.
                    ClsSecurity security = new ClsSecurity(null);
                    if (DocNonFirmati.Count > 0 && security.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FirmaDigitale, false))
                    {
                        if (!FirmaFileLotto(DocNonFirmati, idCertificatoFirma, objDigitalSign, ref Err))
                        {
                            lLog = "Non è stato possibile firmare i documenti nel lotto. Err: " + Err + Environment.NewLine;
                            Log += lLog;
                            ClsDebug.ScriviLog(PathLog, lLog);
                            return false;
                        }
                    }
                }
                // Retries the close after the first attempt failed. Once FirmaFileLotto has signed
                // the documents, ValidaChiusuraLotto no longer lists them as unsigned. A lot that
                // the first call already closed skips this block.
                if (lottoDaAllineare.Stato != "C")
                {
                    if (!lottoDaAllineare.ChiudiLotto(out DocNonFirmati, ref FileNonFirmati, out Err))
                    {
                        lLog = "Non è stato possibile chiudere il lotto. Err: " + Err + Environment.NewLine;
                        Log += lLog;
                        ClsDebug.ScriviLog(PathLog, lLog);
                        return false;
                    }
                }

                // Prepariamo il firma finale del lotto
                string pathLottoFirmato = "";
                string pathFileImpronte = "";
                // If preparation fails, the partly built Lotto_ folder is removed. The BACK_ copy
                // stays where it is, so the earlier output is still on disk for the next run.
                if (!lottoDaAllineare.PreparaFirmaLotto(out pathFileImpronte, out pathLottoFirmato, out Err))
                {
                    if (ClsGestoreFiles.EsistenzaCartella(destPathDataLotto, true))
                        ClsGestoreFiles.DeletePath(destPathDataLotto, true);

                    lLog = "Non è stato possibile firmare il lotto. Err: " + Err + Environment.NewLine;
                    Log += lLog;
                    ClsDebug.ScriviLog(PathLog, lLog);
                    return false;
                }

                // Signs the digest file itself. The signed copy is written next to it with a .p7m
                // suffix, for example FileImpronte.xml.p7m. The two boolean flags are passed as
                // given to ClsDigitalSign and differ from the pair FirmaFileLotto uses for single
                // documents.
                bool insertFirmaOnly = true;
                if (!objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathFileImpronte, pathFileImpronte + ".p7m", insertFirmaOnly, true))
                {
                    lLog = "Non è stato possibile firmare il lotto. Err: " + Err + Environment.NewLine;
                    Log += lLog;
                    ClsDebug.ScriviLog(PathLog, lLog);
                    stopElaborazione = true;
                    return false;
                }
                // Modifichiamo lo stato del lotto e aggiorniamo le modifche
                lottoDaAllineare.Stato = "F";
                lottoDaAllineare.DataFirma = DateTime.Now;
                lottoDaAllineare.RespintoDaPostel = true;
                lottoDaAllineare.Update();

                // The backup is deleted only on full success; every earlier return leaves the
                // BACK_ folder on disk.
                if (ClsGestoreFiles.EsistenzaCartella(destPathDataLottoBackUp, true))
                {
                    // Cancellazione di back up
                    ClsGestoreFiles.DeletePath(destPathDataLottoBackUp, true);
                }
                return true;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions are recorded only in the Log text, not in the log file,
                // and they do not set stopElaborazione.
                Log += System.Environment.NewLine + "ERRORE in fase di elaborazione di allineamento dei lotti. Err: " + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Signs each listed document in turn and stops at the first one that cannot be loaded,
        /// lacks the completo permission or fails to sign. It then returns false with a message
        /// naming that document's category and id, while documents already handled stay signed. For
        /// each document it downloads the file locally, signs it into &lt;download&gt;.p7m, deletes
        /// the plain download and then looks for the signed result to store back.
        /// </summary>
        public static bool FirmaFileLotto(List<Lanveren.BusinessObject.Utilities.Utility.Documento> elencoDocNonFirmati, int idCertificatoFirma, ClsDigitalSign objDigitalSign, ref string Errore)
        {
            foreach (Lanveren.BusinessObject.Utilities.Utility.Documento doc in elencoDocNonFirmati)
            {
                // recupero il documento in oggetto
                ClsDocumento objper = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento, false);
                if (objper == null)
                {
                    Errore = " Documento non trovato: Categoria: '" + doc.idCategoria + "' Documento: '" + doc.idDocumento + "'";
                    return false;
                }

                // verifico i permessi
                if (objper.PermessoDoc != Utility.ClsStrutture.enumPermessi.completo)
                {
                    Errore = " Documento senza permesso di scrittura: Categoria: '" + doc.idCategoria + "' Documento: '" + doc.idDocumento + "'";
                    return false;
                }

                // download dell'allegato
                objper.DowloadFile();

                string pathException = objper.PathCompletoFileDowload;
                string pathFirmatoException = objper.PathCompletoFileDowload + ".p7m";

                // effettua la firma del file
                if (!objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, pathException, pathFirmatoException, false, false))
                {
                    Errore = " Non è stato possibile firmare il documento con categoria: '" + doc.idCategoria + "' Documento: '" + doc.idDocumento + "'";
                    return false;
                }

                GestoreFiles.ClsGestoreFiles.CancellaFile(objper.PathCompletoFileDowload, true);
                objper.IsFirmato = true;
                string nomeFile = objper.PathCompletoFileDowload + ".p7m";
                // The signed result is looked for under three suffixes, tried in order: .p7m,
                // .p7m.tsd, .p7m.p7x. For a download named Doc.pdf where only Doc.pdf.p7m.tsd
                // exists, that file is the one stored. If none exists, nomeFile ends up empty and
                // nothing is stored, although IsFirmato was already set on the object.
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile, true))
                {
                    nomeFile = objper.PathCompletoFileDowload + ".p7m.tsd";

                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile, true))
                    {
                        nomeFile = objper.PathCompletoFileDowload + ".p7m.p7x";
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile, true))
                            nomeFile = "";

                    }
                }

                // AggiornaFirmato stores the signed file on the document, and the local copy is
                // deleted only after that.
                if (nomeFile != string.Empty)
                    objper.AggiornaFirmato(nomeFile, true);

                if (nomeFile != string.Empty)
                    GestoreFiles.ClsGestoreFiles.CancellaFile(nomeFile, true);
            }
            return true;
        }

        #endregion

        #region " Metodi "

        /// <summary>
        /// Reopens a closed or signed lot. After ValidaAperturaLotto passes, it sets "A" and clears
        /// what closing and signing produced: both dates, the numeric range back to 0, the date
        /// range back to the 1900 date, and the XML name for the Postel send. Clearing the ranges
        /// matters because neighbouring lots compare against them when they close, and a reopened
        /// lot computes fresh ranges when it closes again.
        /// </summary>
        public bool ApriLotto(out string errore)
        {
            errore = string.Empty;
            try
            {
                if (!ValidaAperturaLotto(out errore))
                    return false;
                Stato = "A";
                DataChiusura = null;
                DataFirma = null;
                InizioProgressivo = 0;
                FineProgressivo = 0;
                InizioProgressivoData = DateTime.Parse("01/01/1900");
                FineProgressivoData = DateTime.Parse("01/01/1900");
                NomeXmlPerInvioAPostel = "";
                Update();
                return true;
            }
            catch (Exception ex)
            {
                errore += ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Checks, in order: the lot is not already open, the user passes IsUtenteAbilitatoLotti,
        /// GetByTipoDocumentoClasseRagg finds no lot with the same TipoDocumento and
        /// ClasseRaggruppamento (reported as an open lot already existing), and PDA_Stato is not
        /// the archived state. The first failing check sets errore and returns false. Any
        /// exception, including one from TipoDocumento.Value when it is null, ends in the catch
        /// with the exception message.
        /// </summary>
        private bool ValidaAperturaLotto(out string errore)
        {
            errore = string.Empty;
            try
            {
                if (Stato == "A")
                {
                    errore = "Un lotto deve essere chiuso o firmato per poter essere riaperto.";
                    return false;
                }

                if (!IsUtenteAbilitatoLotti(out errore))
                    return false;

                if (GetByTipoDocumentoClasseRagg(TipoDocumento.Value, ClasseRaggruppamento) != null)
                {
                    errore = "Esiste già un lotto aperto con la stessa tipologia documento  e stessa classe di raggruppamento. Non è possibile riaprire il lotto";
                    return false;
                }
                if (PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                {
                    errore = "Non è possibile ri-aprire un lotto archiviato.";
                    return false;
                }


                return true;

            }
            catch (Exception ex)
            {
                errore += ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds the signed lot folder without signing it. ValidaFirmaLotto creates
        /// Lotto_&lt;CodDescrittivo&gt; and its VersFirmataFiles subfolder.
        /// GeneraXmlFileImpronteCopiaFile copies every document and writes FileImpronte.xml.
        /// GeneraFileIndice writes &lt;CodDescrittivo&gt;_FileIndice.xml. Finally FileIndice2.xslt
        /// is copied from the application's XML folder. The caller signs pathFileImpronte
        /// afterwards, as AllineamentoLotto does.
        /// </summary>
        public bool PreparaFirmaLotto(out string pathFileImpronte, out string pathLottoFirmato, out string errore)
        {
            pathLottoFirmato = string.Empty;
            pathFileImpronte = string.Empty;
            errore = string.Empty;
            try
            {
                string cartellaVersioneFirmataFile;
                ClsASLottiCorpo_Collection collCategorieDocumenti = ClsASLottiCorpo.GetByLotto(Codice.Value);
  
                if (!ValidaFirmaLotto(collCategorieDocumenti, out pathLottoFirmato, out cartellaVersioneFirmataFile, out errore))
                    return false;



                List<Lanveren.BusinessObject.Utilities.Utility.Documento> elencoDocCopiati = new List<Lanveren.BusinessObject.Utilities.Utility.Documento>();
                List<FattureElettronicheNotifiche> fattureElettronicheNotifiche = new List<FattureElettronicheNotifiche>();
                if (!GeneraXmlFileImpronteCopiaFile(collCategorieDocumenti, pathLottoFirmato, cartellaVersioneFirmataFile, out pathFileImpronte, out elencoDocCopiati, out fattureElettronicheNotifiche,out errore))
                {
                    // GeneraXmlFileImpronteCopiaFile sets pathFileImpronte before doing any work,
                    // so it is non-empty on either failure here and the whole lot folder is
                    // removed. Leaving the folder would make ValidaFirmaLotto reject the next
                    // attempt, because it refuses an existing folder.
                    if (!string.IsNullOrEmpty(pathFileImpronte))
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }

                if (!GeneraFileIndice(collCategorieDocumenti, pathLottoFirmato, CodDescrittivo.ToString(), elencoDocCopiati, fattureElettronicheNotifiche, out errore))
                {
                    if (!string.IsNullOrEmpty(pathFileImpronte))
                        GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }
                // Copied last, from <application path>XML\FileIndice2.xslt into the same folder as
                // the index file. A failure here throws into the catch and, unlike the failures
                // above, leaves the lot folder in place.
                GestoreFiles.ClsGestoreFiles.CopiaFile(ClsFramework.PATH_APPLICAZIONE + @"XML\" + "FileIndice2.xslt", pathLottoFirmato + @"\" + "FileIndice2.xslt", TipoImpersonator.Tutto);
                


                return true;
            }
            catch (Exception ex)
            {
                errore += ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Marks the lot signed with the current time and saves it. Unlike AllineamentoLotto, it
        /// leaves RespintoDaPostel unchanged.
        /// </summary>
        public bool SettaLottoFirmato()
        {
            try
            {
                Stato = "F";
                DataFirma = DateTime.Now;
                Update();
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SettaLottoFirmato");
                return false;
            }
        }
        
        /// <summary>
        /// Genero il file di indice
        /// </summary>
        /// <param name="collCategorieDocumenti"></param>
        /// <param name="pathLottoFirmato"></param>
        /// <param name="CodiceLotto"></param>
        /// <param name="elencoDocCopiati"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool GeneraFileIndice(ClsASLottiCorpo_Collection collCategorieDocumenti, string pathLottoFirmato, string CodiceLotto, List<Lanveren.BusinessObject.Utilities.Utility.Documento> elencoDocCopiati, List<FattureElettronicheNotifiche> fattureElettronicheNotifiche, out string errore)
        {
            errore = string.Empty;
            try
            {
                // Fills the TipoDoc object that is serialized as the index XML: lot data first,
                // then the party block, then, for each category, one header entry followed by one
                // entry per document. The CodiceLotto parameter only names the output file; the
                // lot code written inside the XML comes from CodDescrittivo.
                TipoDoc tp = new TipoDoc();
                tp.CodiceLotto = CodDescrittivo;
                if (DataCreazione.HasValue)
                    tp.DataCreazioneLotto = DataCreazione.Value.ToShortDateString();
                else
                    tp.DataCreazioneLotto = "";
                // DataChiusura must hold a value here. ValidaFirmaLotto lets through only a lot in
                // state "C", and ChiudiLotto sets this date together with that state.
                tp.DataChiusuraLotto = DataChiusura.Value.ToShortDateString();
                tp.DataFirmaLotto = DateTime.Now.ToShortDateString();
                tp.NoteLotto = Note;
                tp.DaProgressivoLotto = " ";
                // The numeric start wins whenever it is not null, including 0, so the date branch
                // runs only when InizioProgressivo is null; the end value follows the same rule. A
                // lot closed with numbers 121 to 180 shows "121" and "180". The single space stays
                // only when both values are null.
                if (InizioProgressivo.HasValue)
                    tp.DaProgressivoLotto = InizioProgressivo.Value.ToString();
                else
                if (InizioProgressivoData.HasValue)
                    tp.DaProgressivoLotto = InizioProgressivoData.Value.ToShortDateString();
                tp.AProgressivoLotto = " ";

                if (FineProgressivo.HasValue)
                    tp.AProgressivoLotto = FineProgressivo.Value.ToString();
                else
                if (FineProgressivoData.HasValue)
                    tp.AProgressivoLotto = FineProgressivoData.Value.ToShortDateString();

                // The document type is read once for its description and its Codice, which keys
                // the field lookups further down.
                TestaTipoDocumento dtipoDoc = TestaTipoDocumento.GetByPk(TipoDocumento);
                tp.Descrizione = dtipoDoc.Descrizione;

                CorpoTipoDocumento_Collection dcorpotipodoc = new CorpoTipoDocumento_Collection();
                dcorpotipodoc = CorpoTipoDocumento.GetByCodTipoDocumento(dtipoDoc.Codice);

                // Code of the first field flagged ProgressivoNumerico in the document type, or -1
                // when there is none or it has no CodCampo. A positive value switches on the
                // sorted document order used inside each category.
                int iCodProgrNumer = -1;
                if (dcorpotipodoc != null)
                {
                    List<CorpoTipoDocumento> l1 = dcorpotipodoc.FindAll(x => x.ProgressivoNumerico == true);
                    if (l1 != null && l1.Count > 0)
                        if (l1[0].CodCampo.HasValue)
                            iCodProgrNumer = l1[0].CodCampo.Value;
                }

                // The party block is filled twice: first from ClsFE_Parametri, then overwritten
                // from the ClsASZalveNixAnagrafiDitte record when that exists, so the company
                // record wins. For TitContab_TipoSoggetto "F", in either case, the name is the
                // Cognome; otherwise it is the Denominazione.
                ClsFE_Parametri FeParam = ClsFE_Parametri.GetByPk(CodiceAnagraficaDittaZalveNix);
                if (FeParam != null)
                {
                    tp.PartitaIva = FeParam.Cedente_IdCodice;
                    tp.CodiceFiscale = FeParam.Cedente_CodiceFiscale;
                    tp.RagioneSociale = FeParam.Cedente_Denominazione;
                }


                if (TipoDocumento.HasValue)
                {
                    TestaTipoDocumento dtipDoc = TestaTipoDocumento.GetByPk(TipoDocumento.Value);
                    if (dtipDoc != null)
                    {
                        tp.TipoDocumento = dtipDoc.Descrizione;
                    }
                }

                ClsASZalveNixAnagrafiDitte ClsDitta = ClsASZalveNixAnagrafiDitte.GetByPk(CodiceAnagraficaDittaZalveNix);
                if (ClsDitta != null)
                {
                    tp.CodiceFiscale = ClsDitta.TitContab_CodFiscale.Trim();
                    tp.PartitaIva = ClsDitta.TitContab_PartitaIva.Trim();
                    if (ClsDitta.TitContab_TipoSoggetto.ToUpper() == "F")
                        tp.RagioneSociale = ClsDitta.TitContab_Cognome.Trim();
                    else
                        tp.RagioneSociale = ClsDitta.TitContab_Denominazione.Trim();
                }

                List<TipoDocDocumento> tDocs = new List<TipoDocDocumento>();

                // recupero le categorie presenti
                List<int> categorie = collCategorieDocumenti.AsEnumerable().Select(x => Convert.ToInt32(x.CodCategoria.Value)).Distinct().ToList();

                // Each distinct category adds one header entry and then its documents. Numero
                // starts again at 1 in every category, so two categories with three and two
                // documents are numbered 1, 2, 3 and then 1, 2.
                for (int i = 0; i < categorie.Count; i++)
                {
                    int Numero = 0;

                    // tutti i documenti appartenenti alla stessa categoria
                    List<ClsASLottiCorpo> blocco_CategorieDocumenti = collCategorieDocumenti.FindAll(y => y.CodCategoria.Value == categorie[i]);

                    // elenco campi categoria associati al tipo documento
                    Dictionary<int, string> elencoCampiALottoAssociatiCategoriaTipoDocumento = CorpoTipoDocumento.getElencoCampiAssociatiByCategoriaByDocumento(categorie[i], dtipoDoc.Codice);
                    // The header entry repeats each field's name as both Nome and Valore. It then
                    // adds "Nome File Firmato" and "Nome file", plus "NotificheFE_SDI" when any
                    // document of the category has notifications. The document entries below carry
                    // only the field attributes, with their file names and notifications in
                    // separate properties.
                    List<TipoDocDocumentoAttributo> listaAttributi = new List<TipoDocDocumentoAttributo>();
                    foreach (KeyValuePair<int, string> itemCampo in elencoCampiALottoAssociatiCategoriaTipoDocumento)
                    {
                        TipoDocDocumentoAttributo attributo = new TipoDocDocumentoAttributo();
                        attributo.Nome = itemCampo.Value;
                        attributo.Valore = itemCampo.Value;
                        listaAttributi.Add(attributo);
                    }

                    TipoDocDocumentoAttributo att = new TipoDocDocumentoAttributo();
                    att.Nome = "Nome File Firmato";
                    att.Valore = "Nome File Firmato";
                    listaAttributi.Add(att);
                    TipoDocDocumentoAttributo att2 = new TipoDocDocumentoAttributo();
                    att2.Nome = "Nome file";
                    att2.Valore = "Nome file";
                    listaAttributi.Add(att2);
                    /* controlli relativi alle categorie e campi che sono per forza da aggiungere */
                    if (fattureElettronicheNotifiche.Exists(x => x.idCategoria == categorie[i]))
                    {
                        TipoDocDocumentoAttributo att3 = new TipoDocDocumentoAttributo();
                        att3.Nome = "NotificheFE_SDI";
                        att3.Valore = "NotificheFE_SDI";
                        listaAttributi.Add(att3);
                    }


                    TipoDocDocumento td = new TipoDocDocumento();
                    td.Attributo = listaAttributi.ToArray();
                    tDocs.Add(td);

                    // Without a numeric progressive, documents follow the order of the lot body.
                    // With one, GetListSort reorders the document ids by the category field linked
                    // to that progressive, so the index lists them in progressive order.
                    List<int> elencoCodCampi = blocco_CategorieDocumenti.Select(x => x.CodCampo.Value).ToList();
                    if (iCodProgrNumer > 0)
                    {
                        ClsASCampiCategorie_Collection collAssCampiCategorieTipoDocuemento = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[i], iCodProgrNumer);
                        if (collAssCampiCategorieTipoDocuemento != null && collAssCampiCategorieTipoDocuemento.Count > 0)
                        {
                            if (collAssCampiCategorieTipoDocuemento[0].CodCampoCategoria.HasValue)
                            {
                                int CodCampoMetadatoCategoria = collAssCampiCategorieTipoDocuemento[0].CodCampoCategoria.Value;
                                elencoCodCampi = ClsDocumento.GetListSort(elencoCodCampi, categorie[i], CodCampoMetadatoCategoria);
                            }
                        }
                    }

                    foreach (int item in elencoCodCampi)
                    {
                        TipoDocDocumento tdoc = new TipoDocDocumento();

                        Numero++;

                        // recupero il documento
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(categorie[i], item, false);

                        // File names come from the list GeneraXmlFileImpronteCopiaFile filled
                        // while copying. A document missing from that list gets no names in the
                        // index.
                        Utility.Documento docToFile = elencoDocCopiati.Find(x => x.idCategoria == categorie[i] && x.idDocumento == item);

                        if (docToFile != null)
                        {
                            tdoc.NomeFile = docToFile.nomeFile;
                            tdoc.NomeFileFirmato = docToFile.nomeFileFirmato;
                        }

                        tdoc.Numero = Numero;

                        List<TipoDocDocumentoAttributo> attributi = new List<TipoDocDocumentoAttributo>();

                        // Attributes follow the same field order as the header entry. A field the
                        // document has no value for keeps a null Valore instead of being dropped,
                        // so each entry has as many attributes as the header has fields.
                        foreach (KeyValuePair<int, string> itemCampo in elencoCampiALottoAssociatiCategoriaTipoDocumento)
                        {
                            TipoDocDocumentoAttributo attr = new TipoDocDocumentoAttributo();

                            attr.Nome = itemCampo.Value;

                            // recupero il campo
                            ValoriCorpoDocumento metadato = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemCampo.Key);
                            if (metadato != null)
                            {
                                attr.Valore = metadato.Valore;
                            }

                            attributi.Add(attr);
                        }
                        tdoc.Attributo = attributi.ToArray();

                        // carico le eventuali notifiche
                        FattureElettronicheNotifiche data = fattureElettronicheNotifiche.Find(x => x.idCategoria == doc.IdCategoria.Value && x.idDocumento == doc.IdDocumento.Value);
                        // Notifications gathered during copying are attached to the matching
                        // document, carrying over the date, type label, id, message id and file
                        // name of each.
                        if (data != null)
                        {
                            List<Notifica> notifiche = new List<Notifica>();
                            foreach (var notificaItem in data.Notifiche)
                            {
                                Notifica notifica = new Notifica();
                                notifica.IdentificativoNotifica = notificaItem.IdentificativoNotifica;
                                notifica.MessaggeId = notificaItem.MessaggioId;
                                notifica.NomeFileNotifica = notificaItem.NomeFile;
                                notifica.TipoNotifica = notificaItem.TipoNotifica;
                                notifica.DataNotifica = notificaItem.DataArrivo;
                                notifiche.Add(notifica);
                            }
                            tdoc.Notifiche = notifiche.ToArray();
                        }

                        tDocs.Add(tdoc);
                    }
                }

                tp.Documento = tDocs.ToArray();

                System.Xml.Serialization.XmlSerializer xmlser = new System.Xml.Serialization.XmlSerializer(typeof(TipoDoc));

                // Written to <pathLottoFirmato>\<CodiceLotto>_FileIndice.xml. PreparaFirmaLotto
                // passes CodDescrittivo, so a lot "L12" produces L12_FileIndice.xml.
                BusinessObject.GestoreFiles.ClsGestoreFiles.SerializileStreamWriteWithAddProcessessing(pathLottoFirmato + @"\" + CodiceLotto + "_FileIndice.xml", tp, xmlser, true);
                
                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Genero il file delle impronte
        /// </summary>
        /// <param name="collCategorieDocumenti"></param>
        /// <param name="pathLottoFirmato"></param>
        /// <param name="cartellaVersioneFirmataFile"></param>
        /// <param name="pathFileImpronte"></param>
        /// <param name="elencoDocCopiati"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private bool GeneraXmlFileImpronteCopiaFile(ClsASLottiCorpo_Collection collCategorieDocumenti, string pathLottoFirmato, string cartellaVersioneFirmataFile, out string pathFileImpronte, out List<Utility.Documento> elencoDocCopiati,out List<FattureElettronicheNotifiche> _fattureElettronicheNotifiche, out string errore)
        {
            // pathFileImpronte is set before any work, so a caller can see the lot folder was
            // touched even when this method fails early.
            errore = string.Empty;
            pathFileImpronte = pathLottoFirmato + @"\FileImpronte.xml";
            elencoDocCopiati = new List<Utility.Documento>();
            _fattureElettronicheNotifiche = new List<FattureElettronicheNotifiche>();
            try
            {
                // recupero le categorie presenti
                List<int> categorie = collCategorieDocumenti.AsEnumerable().Select(x => Convert.ToInt32(x.CodCategoria.Value)).Distinct().ToList();

                // One Lista_DocumentiCategoria per distinct category. Its Documento array holds
                // each copied file and, for electronic invoices with notifications, one more entry
                // per notification file.
                List<Lista_DocumentiCategoria> categorie2 = new List<Lista_DocumentiCategoria>();
                for (int i = 0; i < categorie.Count; i++)
                {
                    // tutti i documenti appartenenti alla stessa categoria
                    List<ClsASLottiCorpo> blocco_CategorieDocumenti = collCategorieDocumenti.FindAll(y => y.CodCategoria.Value == categorie[i]);

                    Lista_DocumentiCategoria cat = new Lista_DocumentiCategoria();
                    cat.NomeCategoria = ClsCategoria.TrovaNomeCategoria(categorie[i]);
                    List<Lista_DocumentiCategoriaDocumento> docs = new List<Lista_DocumentiCategoriaDocumento>();

                    foreach (ClsASLottiCorpo lottoCorpo in blocco_CategorieDocumenti)
                    {
                        // recupero il documento
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(lottoCorpo.CodCategoria.Value, lottoCorpo.CodCampo.Value, false);

                        string nomeFileCopiato = "";
                        string nomeFileOriginaleRenamed = "";
                        string cartellaCopiatoFile = "";

                        // copiare il nomefile in nomefileoriginale togliendo prot ex nomefileoriginale
                        string PathCompletoFileDaCopiare = doc.PathCompletoFile;
                        // The base name for the copy starts as the stored file's name. For an
                        // electronic invoice (doc.IsFE), the NomeFileOriginale metadata value
                        // replaces it when present.
                        string nomefileOriginale = Path.GetFileName(PathCompletoFileDaCopiare);
                        //se la fattura elettronica è a lunga conservazione mettere il nome del file originale 
                        ClsFE_Consolle feConsolle = new ClsFE_Consolle();
                        feConsolle = feConsolle.GetByPkDocumento(doc.IdCategoria.Value, doc.IdDocumento.Value);
                        // Stays true unless the document is an electronic invoice with a
                        // ClsFE_Consolle record that has an ID_Record and whose TipoArchiviazione,
                        // trimmed and in any case, is "M". The flag goes to CopiaFilePerFirma.
                        bool InserisciFirmaEMarcaEsterno = true;

                        if (doc.IsFE)
                        {
                            ValoriCorpoDocumento metadati = doc.ValoriCorpo.Find(x => x.CorpoCat.Nome.Equals("NomeFileOriginale"));

                            if (metadati != null)
                            {
                                nomefileOriginale = metadati.Valore;
                            }
                            
                            if (feConsolle != null)
                            {
                                if (feConsolle.ID_Record != null && feConsolle.TipoArchiviazione != null
                                    && feConsolle.TipoArchiviazione.Trim().ToLower() == "M".ToLower())
                                {
                                    InserisciFirmaEMarcaEsterno = false;
                                }
                            }
                        }

                        // CopiaFilePerFirma copies the file into the lot folder and hands back the
                        // folder value, the copied name and the renamed original. Its error text
                        // is returned unchanged.
                        if (!doc.CopiaFilePerFirma(pathLottoFirmato, nomefileOriginale, InserisciFirmaEMarcaEsterno
                            , out cartellaCopiatoFile, out nomeFileCopiato, out nomeFileOriginaleRenamed, out errore))
                        {
                            return false;
                        }

                        // Recorded so GeneraFileIndice can write the same names into the index.
                        elencoDocCopiati.Add(new Utility.Documento(doc.IdCategoria.Value, doc.IdDocumento.Value, nomeFileOriginaleRenamed, nomeFileCopiato));

                        // recupero l'impronta del file
                        object Impronta = doc.TrovaImprontaFile(out errore);
                        // TrovaImprontaFile reports failure through errore, not through its return
                        // value, so a non-empty errore is what stops the build.
                        if (errore != string.Empty)
                        {
                            return false;
                        }
                        // Turns the digest bytes into uppercase hex with no separators:
                        // BitConverter gives "0A-FF-3C", and removing the dashes gives "0AFF3C".
                        string Impronta_SHA_256 = BitConverter.ToString((byte[])Impronta).Replace("-", "").Replace(" ", "");

                        Lista_DocumentiCategoriaDocumento doc2 = new Lista_DocumentiCategoriaDocumento();
                        doc2.Impronta_SHA256 = Impronta_SHA_256;
                        doc2.NomeFile = nomeFileCopiato;

                        List<Lista_DocumentiCategoriaDocumentoMetadato> metadatoLista = GetMetadati(TipoDocumento, doc);
                        doc2.Metadati = metadatoLista.ToArray();
                        docs.Add(doc2);
                        // Recupero il nome del file da salvare
                        if (doc.IsFE)
                        {
                            // For an electronic invoice, the file is downloaded again and, when
                            // the record's TipoArchiviazione is not exactly "M", passed to
                            // StampaHtml. This comparison has no trimming or case folding, unlike
                            // the one above. The download is deleted afterwards. The name handed
                            // to StampaHtml puts cartellaCopiatoFile between the base name and the
                            // extension: "FT1.xml" with value "X" gives "FT1X.xml".
                            doc.DowloadFile();
                            string nomeFile = doc.PathCompletoFileDowload;

                            string nomeSenzaEstensione = doc.getNomeFile();
                            nomeSenzaEstensione = Path.GetFileNameWithoutExtension(nomeSenzaEstensione) + cartellaCopiatoFile + Path.GetExtension(nomeSenzaEstensione);

                            string NomeFileHtmlReturned = "";

                            string pathCartellaHtml = pathLottoFirmato;

                            if (feConsolle != null)
                            {
                                if (feConsolle.ID_Record != null)
                                {
                                    if (feConsolle.TipoArchiviazione != "M")
                                        Cls_FE_GestioneNotifiche.StampaHtml(nomeFile, nomeSenzaEstensione, ref pathCartellaHtml, ref NomeFileHtmlReturned, false, 0, 0);

                                    ClsGestoreFiles.CancellaFile(doc.PathCompletoFileDowload);

                                    #region "Restituzione notifiche"
                                    string PathCartellaLottoFirmatoNotifiche = "";

                                    // Notifications are read only for invoices that have a
                                    // ClsFE_Consolle record. The Notifiche subfolder is created
                                    // the first time an invoice has any, and failing to create it
                                    // removes the whole lot folder.
                                    ClsFE_Consolle_Notifiche_Collection notifiche = ClsFE_Consolle_Notifiche.GetNotificheSdiByIdRecord(feConsolle.ID_Record.Value);
                                    if (notifiche != null && notifiche.Count > 0)
                                    {
                                        if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathLottoFirmato, "Notifiche", true))
                                        {
                                            ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                                            errore = "ATTENZIONE: Errore nella creazione della cartella delle notifiche in " + pathLottoFirmato;
                                            return false;
                                        }

                                        PathCartellaLottoFirmatoNotifiche = Path.Combine(pathLottoFirmato, "Notifiche");
                                    }

                                    if (notifiche != null && notifiche.Count > 0)
                                    {
                                        FattureElettronicheNotifiche dataToSave = new FattureElettronicheNotifiche();
                                        dataToSave.idCategoria = doc.IdCategoria.Value;
                                        dataToSave.idDocumento = doc.IdDocumento.Value;
                                        dataToSave.Notifiche = new List<FattureElettronicheNotificheDettaglio>();
                                        foreach (var notificaItem in notifiche)
                                        {
                                            var fileNameNotifica = "";
                                            // Each notification's metadata starts with NomeFileFE
                                            // (the invoice's original name), copies the invoice's
                                            // own metadata, then adds the arrival date, the
                                            // GetTipo label, the notification id and the message
                                            // id.
                                            List<Lista_DocumentiCategoriaDocumentoMetadato> metadatiNotifica = new List<Lista_DocumentiCategoriaDocumentoMetadato>();
                                            Lista_DocumentiCategoriaDocumentoMetadato metadatoNomeFileNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metadatoNomeFileNotifica.Nome = "NomeFileFE";
                                            metadatoNomeFileNotifica.valore = nomefileOriginale;
                                            metadatiNotifica.Add(metadatoNomeFileNotifica);
                                            foreach (Lista_DocumentiCategoriaDocumentoMetadato m in metadatoLista)
                                            {
                                                Lista_DocumentiCategoriaDocumentoMetadato m3 = new Lista_DocumentiCategoriaDocumentoMetadato();
                                                m3.Nome = m.Nome;
                                                m3.valore = m.valore;
                                                metadatiNotifica.Add(m3);
                                            }
                                            Lista_DocumentiCategoriaDocumentoMetadato metadatoDataNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metadatoDataNotifica.Nome = "DataNotifica";
                                            metadatoDataNotifica.valore = notificaItem.DataArrivoMail.ToString();
                                            metadatiNotifica.Add(metadatoDataNotifica);
                                            Lista_DocumentiCategoriaDocumentoMetadato metadatoTipoNotifica = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metadatoTipoNotifica.Nome = "TipoNotifica";
                                            metadatoTipoNotifica.valore = GetTipo(notificaItem.TipoSDI);
                                            metadatiNotifica.Add(metadatoTipoNotifica);
                                            Lista_DocumentiCategoriaDocumentoMetadato metadatoIdentificativo = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metadatoIdentificativo.Nome = "IdentificativoNotifica";
                                            metadatoIdentificativo.valore = notificaItem.Id_Notifica.ToString();
                                            metadatiNotifica.Add(metadatoIdentificativo);
                                            Lista_DocumentiCategoriaDocumentoMetadato metadatoMessageId = new Lista_DocumentiCategoriaDocumentoMetadato();
                                            metadatoMessageId.Nome = "MessaggeId";
                                            metadatoMessageId.valore = "";
                                            // The message id is read only when the XML text
                                            // contains <MESSAGEID> in any case. The text of every
                                            // MessageId element, matched in exact case, is
                                            // concatenated. With XmlResolver set to null, LoadXml
                                            // resolves no external resources.
                                            if (notificaItem.FileXml.ToUpper().Contains("<MESSAGEID>"))
                                            {
                                                XmlDocument doc1 = new XmlDocument();
                                                doc1.XmlResolver = null;
                                                doc1.LoadXml(notificaItem.FileXml);

                                                foreach (XmlNode node in doc1.GetElementsByTagName("MessageId"))
                                                {
                                                    metadatoMessageId.valore += node.InnerText;
                                                }
                                            }
                                            metadatiNotifica.Add(metadatoMessageId);

                                            // The file name is <Id_Notifica>_<message id>.xml. For
                                            // example, id 57 with message id 9001 gives
                                            // 57_9001.xml, and 57_.xml when no message id was
                                            // found.
                                            fileNameNotifica = notificaItem.Id_Notifica.ToString() + "_" + metadatoMessageId.valore + ".xml";
                                            Lista_DocumentiCategoriaDocumento docNotifica = new Lista_DocumentiCategoriaDocumento();
                                            docNotifica.Metadati = metadatiNotifica.ToArray();

                                            #region SCRIVO IL FILE DELLE NOTIFICHE
                                            // The notification XML is written unchanged into the
                                            // Notifiche folder. It is recorded for the index under
                                            // its own category and record key, and its digest is
                                            // computed from the file just written, the same way as
                                            // for the invoice.
                                            string workFileNameAndPathNotifiche = Path.Combine(PathCartellaLottoFirmatoNotifiche, fileNameNotifica);
                                            using (StreamWriter writer = new StreamWriter(workFileNameAndPathNotifiche))
                                            {
                                                writer.Write(notificaItem.FileXml);
                                            }
                                            elencoDocCopiati.Add(new Utility.Documento(notificaItem.CodiceCategoria.Value, notificaItem.ChiaveRecordCategoria.Value, fileNameNotifica, ""));
                                            object ImprontaNotifica = doc.TrovaImprontaFile(workFileNameAndPathNotifiche, out errore);
                                            if (errore != string.Empty)
                                            {
                                                return false;
                                            }
                                            
                                            string Impronta_SHA_256_Notifica = BitConverter.ToString((byte[])ImprontaNotifica).Replace("-", "").Replace(" ", "");
                                            docNotifica.Impronta_SHA256 = Impronta_SHA_256_Notifica;
                                            docNotifica.NomeFile = fileNameNotifica;
                                            docs.Add(docNotifica);
                                            #endregion
                                            // The same values go into dataToSave, which
                                            // GeneraFileIndice attaches to the invoice's entry in
                                            // the index.
                                            dataToSave.Notifiche.Add(new FattureElettronicheNotificheDettaglio(metadatoDataNotifica.valore, metadatoTipoNotifica.valore, metadatoIdentificativo.valore, metadatoMessageId.valore, fileNameNotifica));
                                        }
                                        _fattureElettronicheNotifiche.Add(dataToSave);
                                    }

                                    #endregion
                                }
                            }
                        }
                    }
                    cat.Documento = docs.ToArray();
                    categorie2.Add(cat);
                }





                // The digest file names the lot by its numeric Codice and by CodDescrittivo, with
                // today's date as signing date, and SerializeStreamWrite writes it to
                // pathFileImpronte.
                Lista_Documenti listaDoc = new Lista_Documenti();
                listaDoc.Categoria = categorie2.ToArray();
                listaDoc.CodiceLotto = Codice.Value.ToString();
                listaDoc.DescrizioneLotto = CodDescrittivo;
                if (TipoDocumento.HasValue)
                {
                    TestaTipoDocumento dtipDoc = TestaTipoDocumento.GetByPk(TipoDocumento.Value);
                    if (dtipDoc != null)
                    {
                        listaDoc.TipoDocumento = dtipDoc.Descrizione;
                    }
                }

                listaDoc.DataFirma = DateTime.Now.ToShortDateString();
                System.Xml.Serialization.XmlSerializer xmlser = new System.Xml.Serialization.XmlSerializer(typeof(Lista_Documenti));

                BusinessObject.GestoreFiles.ClsGestoreFiles.SerializeStreamWrite(pathFileImpronte, listaDoc, xmlser, true);

                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Maps SDI notification type codes 1 to 7 to the Italian labels written into the
        /// notification metadata; for example, 5 gives "accettazione della PA". Null or any other
        /// code gives an empty string.
        /// </summary>
        private string GetTipo(Int16? idTipo)
        {
            if (idTipo.HasValue)
            {
                switch (idTipo.Value)
                {
                    case 1:
                        return "scarto dello SDI";
                    case 2:
                        return "consegnato a PA";
                    case 3:
                        return "mancata consegna a PA";
                    case 4:
                        return "impossibilità di recapito fattura alla PA";
                    case 5:
                        return "accettazione della PA";
                    case 6:
                        return "rifiuto della PA";
                    case 7:
                        return "decorrenza termini entro il quale la PA doveva rispondere";
                }
            }
            return "";
        }

        /// <summary>
        /// Builds one metadata entry per field linked to the document's category for the lot's
        /// document type, matched by field number. A field the document lacks still gets an entry,
        /// with no value. Returns an empty list when the lot has no TipoDocumento.
        /// </summary>
        private static List<Lista_DocumentiCategoriaDocumentoMetadato> GetMetadati(int? TipoDocumento, ClsDocumento doc)
        {
            List<Lista_DocumentiCategoriaDocumentoMetadato> listaMetadati = new List<Lista_DocumentiCategoriaDocumentoMetadato>();

            if (!TipoDocumento.HasValue)
                return listaMetadati;

            TestaTipoDocumento dtipoDoc = TestaTipoDocumento.GetByPk(TipoDocumento);

            // elenco campi categoria associati al tipo documento
            Dictionary<int, string> elencoCampiALottoAssociatiCategoriaTipoDocumento = CorpoTipoDocumento.getElencoCampiAssociatiByCategoriaByDocumento(doc.IdCategoria, dtipoDoc.Codice);

            foreach (KeyValuePair<int, string> itemCampo in elencoCampiALottoAssociatiCategoriaTipoDocumento)
            {
                // recupero il campo
                ValoriCorpoDocumento metadato = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == itemCampo.Key);
                Lista_DocumentiCategoriaDocumentoMetadato metadatoToXls = new Lista_DocumentiCategoriaDocumentoMetadato();
                metadatoToXls.Nome = itemCampo.Value;


                if (metadato != null)
                {
                    metadatoToXls.valore = metadato.Valore;
                }

                listaMetadati.Add(metadatoToXls);
            }
            return listaMetadati;
        }

        /// <summary>
        /// Checks before signing, in order: signing permission, state "C", lots permission, the
        /// base folder for signed lots, and the base folder of indexed files. It then creates
        /// Lotto_&lt;CodDescrittivo&gt; with VersFirmataFiles inside, refusing rather than
        /// overwriting an existing folder. The folders are created before the per-document and
        /// company checks, so those later failures delete the folder again.
        /// </summary>
        private bool ValidaFirmaLotto(ClsASLottiCorpo_Collection collCategorieDocumenti, out string pathLottoFirmato, out string cartellaVersioneFirmataFile, out string errore)
        {
            errore = string.Empty;
            pathLottoFirmato = string.Empty;
            cartellaVersioneFirmataFile = string.Empty;
            try
            {
                if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out errore))
                {
                    // errore may already hold text from IsUtenteAbilitatoFirmaLotti, which is why
                    // this message is appended.
                    errore += "Utente non abilitato alla firma.";
                    return false;
                }
                if (Stato != "C")
                {
                    errore = "Il lotto non risulta essere chiuso.";
                    return false;
                }
                if (!IsUtenteAbilitatoLotti(out errore))
                    return false;

                string Path = ClsASFDParametri.getCartellaBaseLottiFirmati(out errore);
                if (errore != string.Empty)
                    return false;

                string percorsoParziale = ClsParametri.getPathBaseFileIndicizzati(out errore);
                if (errore != string.Empty)
                    return false;

                string nomeDirLotto = "Lotto_" + CodDescrittivo;
                pathLottoFirmato = Path + @"\" + nomeDirLotto;

                cartellaVersioneFirmataFile = pathLottoFirmato + @"\" + "VersFirmataFiles";

                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathLottoFirmato, true))
                {
                    errore = "ATTENZIONE: la cartella " + pathLottoFirmato + " risulta essere già esistente. E' necessario spostare o rinominare o cancellare tale cartella per poter completare la firma del lotto";
                    return false;
                }

                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(Path, nomeDirLotto, true))
                {
                    errore = "ATTENZIONE: Errore nella creazione della cartella " + pathLottoFirmato;
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }
                if (!GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathLottoFirmato, "VersFirmataFiles", true))
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    errore = "ATTENZIONE: Errore nella creazione della cartella per versione firmata " + pathLottoFirmato;
                    return false;
                }

                bool isError = false;
                // Unlike the other checks, this loop does not stop at the first problem. Every
                // missing or unsigned file adds a line, so one run reports all of them before the
                // folder is deleted.
                foreach (ClsASLottiCorpo CatDocCorpo in collCategorieDocumenti)
                {
                    ClsDocumento DOcToExp = ClsDocumento.GetDocumentoById(CatDocCorpo.CodCategoria.Value, CatDocCorpo.CodCampo.Value, false);
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(DOcToExp.PathCompletoFile, true))
                    {
                        errore += "Record " + DOcToExp.IdDocumento.ToString() + " ha associato un file inesistente. Path: '" + DOcToExp.PathCompletoFile + "'" + Environment.NewLine;
                        isError = true;
                    }
                    if (!DOcToExp.IsFirmato)
                    {
                        errore += "Record " + DOcToExp.IdDocumento.ToString() + " File non firmato. Path: '" + DOcToExp.PathCompletoFile + "'" + Environment.NewLine;
                        isError = true;
                    }
                }
                if (isError)
                {
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }

                // Passing true makes ChekDittaZalveNixormatica delete the lot folder if the
                // company record fails its checks.
                if (!ClsASLottiTestata.ChekDittaZalveNixormatica(CodiceAnagraficaDittaZalveNix, pathLottoFirmato, true, ref errore))
                    return false;

                return true;
            }
            catch (Exception ex)
            {
                errore += ex.Message;
                return false;
            }



        }

        /// <summary>
        /// Requires the company record to exist and to have a non-blank tax code and VAT number,
        /// plus a non-blank Cognome for TipoSoggetto "F" or a non-blank Denominazione otherwise.
        /// These are the values GeneraFileIndice writes into the index. Each failure replaces
        /// errore with its own message and, when bdeleteLotto is true, deletes pathLottoFirmato.
        /// </summary>
        public static bool ChekDittaZalveNixormatica(string _CodiceAnagraficaDittaZalveNix, string pathLottoFirmato, bool bdeleteLotto, ref string errore)
        {
            ClsASZalveNixAnagrafiDitte ClsDitta = ClsASZalveNixAnagrafiDitte.GetByPk(_CodiceAnagraficaDittaZalveNix);
            if (ClsDitta == null)
            {
                errore = "Attenzione la ditta impronta informatica essere valorizzata.";
                if (bdeleteLotto)
               GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                return false;
            }
            if (string.IsNullOrEmpty(ClsDitta.TitContab_CodFiscale.Trim()))
            {
                errore = "Attenzione la ditta impronta informatica deve avere il campo Codice fiscale correttamente valorizzata.";
                if (bdeleteLotto)
                GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                return false;
            }
            if (string.IsNullOrEmpty(ClsDitta.TitContab_PartitaIva.Trim()))
            {
                errore = "Attenzione la ditta impronta informatica deve avere il campo   -  Partita iva    correttamente valorizzato";
                if (bdeleteLotto)
                GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                return false;
            }
            if (ClsDitta.TitContab_TipoSoggetto.ToUpper() == "F")
            {
                if (string.IsNullOrEmpty(ClsDitta.TitContab_Cognome.Trim()))
                {
                    errore = "Attenzione la ditta impronta informatica deve avere il campo  'Cognome' correttamente valorizzato per la tipologia persona fisica.";
                    if (bdeleteLotto)
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }
            }
            else
            {
                if (string.IsNullOrEmpty(ClsDitta.TitContab_Denominazione.Trim()))
                {
                    errore = "Attenzione la ditta impronta informatica deve avere il campo  'Denominazione' correttamente valorizzato per la tipologia persona giuridica.";
                    if (bdeleteLotto)
                    GestoreFiles.ClsGestoreFiles.DeletePath(pathLottoFirmato, true);
                    return false;
                }
            }
            return true;
        }

        #region " Chiudi Lotto "

        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, ref string sPathLog, out string errore)
        {
            // Shortest form: no skipping of date checks and no background worker.
            return ChiudiLotto(out elencoDocNonFirmati,false, ref sPathLog, out errore);
        }

        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, bool bSaltaControlliData, ref string sPathLog, out string errore)
        {
            // Adds the date-check skip flag. There is still no worker, so this validation cannot
            // be cancelled.
            return ChiudiLotto(out elencoDocNonFirmati,bSaltaControlliData, ref sPathLog, null, null, out errore);
        }

        /// <summary>
        /// The screens' form: the error of a failed close is added to sbErrori, which collects
        /// the messages of every attempt, and the log file's path comes back in sPathLog.
        /// </summary>
        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, bool bSaltaControlliData, ref System.Text.StringBuilder sbErrori,
                                BackgroundWorker worker, DoWorkEventArgs eventworker, out string sPathLog)
        {
            // sPathLog starts empty, so every call through this overload writes to a new log file
            // and returns its path. A failed close's error is added to sbErrori only when it is
            // non-empty.
            sPathLog = string.Empty;
            string errore;
            bool esito = ChiudiLotto(out elencoDocNonFirmati, bSaltaControlliData, ref sPathLog, worker, eventworker, out errore);
            if (!string.IsNullOrEmpty(errore))
                sbErrori.AppendLine(errore);
            return esito;
        }

        public event EventHandler ElaborazioneLotto;
        /// <summary>
        /// Raised by ValidaChiusuraLotto for progress. The arguments carry what the calls pass: a
        /// count, a position and a message. While checking the third of five categories they are 5
        /// and 2, because the position is the zero-based loop index.
        /// </summary>
        protected virtual void OnElaborazioneLotto(EventArgsElaborazione e)
        {
            if (ElaborazioneLotto != null)
            {
                ElaborazioneLotto(this, e);
            }
        }

        /// <summary>
        /// Runs ValidaChiusuraLotto, neither in verify-only mode nor as a call from conservation.
        /// Only if validation passes does it set "C" and the closing time, then save. Saving also
        /// stores the progressive ranges that validation wrote into this object.
        /// </summary>
        public bool ChiudiLotto(out List<Utility.Documento> elencoDocNonFirmati, bool bSaltaControlliData, 
                                ref string sPathLog, BackgroundWorker worker, DoWorkEventArgs eventworker, out string errore)
        {
            elencoDocNonFirmati = new List<Utility.Documento>();
            errore = string.Empty;
            // Timestamp for the log name and header: year_month_day_hour_minute_millisecond, with
            // no zero padding and no seconds, so month 7 and minute 5 appear as 7 and 5.
            string lLog = DateTime.Now.Year.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Day.ToString() + "_" + DateTime.Now.Hour.ToString() + "_" + DateTime.Now.Minute.ToString() + "_" + DateTime.Now.Millisecond.ToString();
            if (string.IsNullOrEmpty(sPathLog))
            {
                // When the caller gives no log path, one is built as <application
                // path>\Log\LogChiusuraLotti_<timestamp>.log and returned through sPathLog for
                // later calls to reuse.
                sPathLog = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) +
                           GestoreFiles.ClsGestoreFiles.QualifyPath("Log") +
                           "LogChiusuraLotti_" + lLog + ".log";
            }

            ClsDebug.ScriviLog(sPathLog, "Inizio Elaborazione Chiusura Lotto: '" + CodDescrittivo + "' con codice lotto: '" + Codice.ToString() + "'");
            ClsDebug.ScriviLog(sPathLog, "Inizio Elaborazione Chiusura Lotto Data: " + lLog);

            try
            {
                if (!ValidaChiusuraLotto(out elencoDocNonFirmati, bSaltaControlliData,false,false, ref sPathLog, worker, eventworker, out errore))
                {
                    return false;
                }
                Stato = "C";
                DataChiusura = DateTime.Now;
                Update();
                ClsDebug.ScriviLog(sPathLog, "Fine Elaborazione Lotto Chiuso.");
                return true;
            }
            catch (Exception ex)
            {
                errore += ex.Message;
                return false;
            }
        }

        public bool ValidaChiusuraLotto(out List<Utility.Documento> LstDocumentiNonFirmati, bool bSaltaControlliData, bool soloVerifica, bool bFromConservazione, ref string sPathLog, out string errore)
        {
            // Form without a worker. soloVerifica lets a lot that is not open be checked, and
            // bFromConservazione skips the descriptive checks on the document type.
            return ValidaChiusuraLotto(out LstDocumentiNonFirmati, bSaltaControlliData,soloVerifica, bFromConservazione, ref sPathLog, null, null, out errore);
        }

        /// <summary>
        /// Validates a lot for closing. When the type checks progressives, it also writes
        /// InizioProgressivo/FineProgressivo or their date counterparts. Steps run in order: state
        /// and permission, document-type setup, break fields, per-category and per-document checks,
        /// progressive checks within the lot and against its neighbours, and finally unsigned
        /// documents. Each failure is written to sPathLog and returned in errore. Within one
        /// category all problems are gathered before returning.
        /// </summary>
        public bool ValidaChiusuraLotto(out List<Utility.Documento> LstDocumentiNonFirmati, bool bSaltaControlliData, bool soloVerifica, bool bFromConservazione,
                                        ref string sPathLog, BackgroundWorker worker, DoWorkEventArgs eventworker, out string errore)
        {
            LstDocumentiNonFirmati = new List<Utility.Documento>();
            errore = string.Empty;
            try
            {
                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Validazione chiusura lotto."));
                bool bAbilitatoFirma = new ClsSecurity(null).IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FirmaDigitale, false);
                // Same log naming as ChiudiLotto, so a direct call to this method still gets a log
                // file.
                if (sPathLog == "")
                {
                    string dataLog = DateTime.Now.Year.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Day.ToString() + "_" + DateTime.Now.Hour.ToString() + "_" + DateTime.Now.Minute.ToString() + "_" + DateTime.Now.Millisecond.ToString();
                    sPathLog = GestoreFiles.ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + GestoreFiles.ClsGestoreFiles.QualifyPath("Log");
                    sPathLog = sPathLog + "LogChiusuraLotti_" + dataLog + ".log";
                }
                ClsDebug.ScriviLog(sPathLog, "Inizio validazione lotto.");
                ClsASFDParametri parametri = ClsASFDParametri.GetRecordParametri();

                // With soloVerifica, a closed or signed lot can be checked again; otherwise only
                // an open lot passes.
                if (Stato != "A" && !soloVerifica)
                {
                    errore = "Il lotto risulta essere già chiuso.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }
                if (!IsUtenteAbilitatoLotti(out errore))
                {
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }
                if (!TipoDocumento.HasValue)
                {
                    errore = "Selezionare un tipo documento per il lotto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }

                TestaTipoDocumento tipoDoc = TestaTipoDocumento.GetByPk(TipoDocumento.Value);
                // A type with progressive control needs a ClasseRaggruppamento, because
                // GetPrecedente and GetSuccessivo search neighbouring lots by type and class.
                if (tipoDoc.AmmetteControlloProgressivi && ClasseRaggruppamento.Trim() == string.Empty)
                {
                    errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia non è stata scelta una classe di raggruppamento per tale lotto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }

                CorpoTipoDocumento_Collection corpoTipoDoc = CorpoTipoDocumento.GetByCodTipoDocumento(TipoDocumento.Value);
                // The type must have at least one field flagged as end-of-validity date and at
                // least one flagged as start-of-validity date. Both failures give the same
                // message.
                List<CorpoTipoDocumento> campiTipoDoc = corpoTipoDoc.FindAll(x => x.DataFineValiditaDocumenti);
                if (campiTipoDoc.Count == 0)
                {
                    errore = " La tipologia documento scelta per il lotto in esame non ha associati campi di inizio/fine validità documenti";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }
                campiTipoDoc = corpoTipoDoc.FindAll(x => x.DataInizioValiditaDocumenti);
                if (campiTipoDoc.Count == 0)
                {
                    errore = " La tipologia documento scelta per il lotto in esame non ha associati campi di inizio/fine validità documenti";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }

                if (!tipoDoc.flgDocEasy && !bFromConservazione)
                {
                    if (tipoDoc.TipologiaDocumentale.Trim() == string.Empty)
                    {
                        errore = "Valorizzare la tipologia documento nel Tipo Documento.";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                    string tipologiaFlusso = tipoDoc.TipologiaFlusso.Trim().ToUpper();
                    if (tipologiaFlusso != "E" && tipologiaFlusso != "I" && tipologiaFlusso != "U")
                    {
                        errore = "Valorizzare la tipologia flusso nel Tipo Documento correttamente. Valori ammessi E,I,U.";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                    if (!tipoDoc.chekSoggetti(ref errore))
                    {
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                    if (!tipoDoc.chekMetadatiObbligatori(ref errore))
                    {
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                }

                ClsDebug.ScriviLog(sPathLog, errore);
                ClsDebug.ScriviLog(sPathLog, "Controlli formali lotti effettuati.");
                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli formali tipo documento sui progressivi numerici."));

                bool bProgressivoData = false;
                bool bProgressivoNumerico = false;
                // Exactly one kind of progressive may be configured. A type with progressive
                // control needs date fields or a numeric field, but never both and never neither.
                if (tipoDoc.AmmetteControlloProgressivi)
                {
                    bProgressivoData = corpoTipoDoc.FindAll(x => x.ProgressivoDataDa | x.ProgressivoDataA).Count != 0;
                    bProgressivoNumerico = corpoTipoDoc.FindAll(x => x.ProgressivoNumerico).Count != 0;
                    if (!bProgressivoData && !bProgressivoNumerico)
                    {
                        errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia tale tipologia documenti non ha settato nessun campo controllo progressivi";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                    if (bProgressivoData && bProgressivoNumerico)
                    {
                        errore = "La tipologia documento scelta per il lotto in esame ammette controllo progressivi; tuttavia tale tipologia documenti ha settato dei campi di controllo progressivi sia di tipo data che di tipo numerico";
                        ClsDebug.ScriviLog(sPathLog, errore);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                        return false;
                    }
                }
                ClsDebug.ScriviLog(sPathLog, "Controlli formali tipo documento sui progressivi numerici data effettuati.");

                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli formali tipo documento campi rottura."));
                int? codCampoRottura1 = null;
                int? codCampoRottura2 = null;
                // Only the first two fields flagged CampoRottura count, in the collection's order.
                // The first is matched against ValoreCampoRottura and the second against
                // ValoreCampoRottura2.
                campiTipoDoc = corpoTipoDoc.FindAll(x => x.CampoRottura);
                if (campiTipoDoc.Count > 0)
                    codCampoRottura1 = campiTipoDoc[0].CodCampo;
                if (campiTipoDoc.Count > 1)
                    codCampoRottura2 = campiTipoDoc[1].CodCampo;
                ClsDebug.ScriviLog(sPathLog, "I controlli formali sul tipo documento dei campi di rottura sono stati effettuati.");

                ClsASLottiCorpo_Collection corpoLotto = ClsASLottiCorpo.GetByLotto(Codice.Value);
                // An empty lot cannot be closed. This also guarantees that categorie below has at
                // least one entry.
                if (corpoLotto.Count == 0)
                {
                    errore = "Impossibile chiudere un lotto vuoto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione sospesa.");
                    return false;
                }

                List<int> categorie = corpoLotto.AsEnumerable().Select(x => Convert.ToInt32(x.CodCategoria.Value)).Distinct().ToList();

                // Two settings decide how strictly document years must match the tax year: whether
                // the company record uses an intermediary, and the AnniPrecedentiChiusuraLotti
                // parameter read as an integer (0 when missing or not a number).
                ClsASZalveNixAnagrafiDitte dittaImpronta = ClsASZalveNixAnagrafiDitte.GetByPk(CodiceAnagraficaDittaZalveNix);
                bool bIntermediarioUsato = false;
                if (dittaImpronta != null)
                    bIntermediarioUsato = dittaImpronta.IntermediarioTrasm_Usato;

                int anniPrecedentiAmmessi = 0;
                string valoreParametro = string.Empty;
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.AnniPrecedentiChiusuraLotti, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreParametro);
                if (!string.IsNullOrEmpty(valoreParametro))
                    int.TryParse(valoreParametro.Trim(), out anniPrecedentiAmmessi);

                OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count, 0, "Inizio controlli categoria"));
                // Categories are checked one at a time. A category's problems collect in
                // erroriCategoria, and the method returns after the first category that has any,
                // so later categories are not checked in that run.
                for (int i = 0; i < categorie.Count; i++)
                {
                    OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count, i, "Inizio controlli categoria"));
                    List<ClsASLottiCorpo> blocco_CategorieDocumenti = corpoLotto.FindAll(y => y.CodCategoria.Value == categorie[i]);
                    ClsDebug.ScriviLog(sPathLog, "Inizio controlli categoria" + categorie[i].ToString());

                    string erroriCategoria = string.Empty;
                    ClsCategorieAs categoria = ClsCategorieAs.GetByCodCategoria(categorie[i]);
                    // A category must match the lot's TipoDocumento and ClasseRaggruppamento. Its
                    // own Valida runs only when both match.
                    if (TipoDocumento.Value != categoria.CodTipoDocumento.Value)
                    {
                        string msgTipo = "La categoria possiede una tipologia documento differente da quella del lotto in esame";
                        erroriCategoria = erroriCategoria + Environment.NewLine + msgTipo;
                        ClsDebug.ScriviLog(sPathLog, msgTipo);
                    }
                    if (ClasseRaggruppamento != categoria.CodClasseRaggruppamento)
                    {
                        string msgClasse = "  La categoria possiede una classe di raggruppamento differente da quella del lotto in esame";
                        erroriCategoria = erroriCategoria + Environment.NewLine + msgClasse;
                        ClsDebug.ScriviLog(sPathLog, msgClasse);
                    }

                    ClsAsCategorieDocumentiCorpo_Collection campiCategoria = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[i], true);
                    if (erroriCategoria == string.Empty)
                    {
                        ClsAsCategorieDocumentiCorpo validatoreCategoria = new ClsAsCategorieDocumentiCorpo();
                        string erroreValidazione = "";
                        if (!validatoreCategoria.Valida(categoria, campiCategoria, ClasseRaggruppamento, out erroreValidazione, false))
                        {
                            erroriCategoria += erroreValidazione;
                            ClsDebug.ScriviLog(sPathLog, erroreValidazione);
                        }
                    }

                    // Each break field of the type must map to a field of this category. If it
                    // does not, the category is in error and its documents are not examined.
                    ClsASCampiCategorie campoRottura1 = null;
                    if (codCampoRottura1.HasValue)
                    {
                        ClsASCampiCategorie_Collection collRottura1 = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[i], codCampoRottura1.Value);
                        if (collRottura1 != null && collRottura1.Count > 0)
                            campoRottura1 = collRottura1[0];
                        if (campoRottura1 == null)
                        {
                            string msgRottura1 = "Non si è riusciti a determinare il codice del campo categoria collegato al primo campo di rottura della tipologia documento";
                            erroriCategoria = erroriCategoria + Environment.NewLine + msgRottura1;
                            ClsDebug.ScriviLog(sPathLog, msgRottura1);
                        }
                    }

                    ClsASCampiCategorie campoRottura2 = null;
                    if (codCampoRottura2.HasValue)
                    {
                        ClsASCampiCategorie_Collection collRottura2 = ClsASCampiCategorie.GetByCodiceCategoriaCodCampoTipoDocumento(categorie[i], codCampoRottura2.Value);
                        if (collRottura2 != null && collRottura2.Count > 0)
                            campoRottura2 = collRottura2[0];
                        if (campoRottura2 == null)
                        {
                            string msgRottura2 = "Non si è riusciti a determinare il codice del campo categoria collegato al secondo campo di rottura della tipologia documento";
                            erroriCategoria = erroriCategoria + Environment.NewLine + msgRottura2;
                            ClsDebug.ScriviLog(sPathLog, msgRottura2);
                        }
                    }

                    if (bProgressivoNumerico && campiCategoria != null)
                    {
                        if (campiCategoria.FindAll(x => x.ProgressivoNumerico).Count == 0)
                        {
                            string msgProgrNum = "La tipologia documento ammette controllo progressivi numerici ma la categoria non ha nessun campo associato al campo controllo progressivi.";
                            erroriCategoria = erroriCategoria + Environment.NewLine + msgProgrNum;
                            ClsDebug.ScriviLog(sPathLog, msgProgrNum);
                        }
                    }

                    if (bProgressivoData && campiCategoria != null)
                    {
                        // A date-progressive type needs at least two category fields flagged as
                        // from-date or to-date.
                        if (campiCategoria.FindAll(x => x.ProgressivoDataA || x.ProgressivoDataDa).Count < 2)
                        {
                            string msgProgrData = " La tipologia documento ammette controllo progressivi data ma la categoria non ha nessun campo associato al campo controllo da data o al campo a data.";
                            erroriCategoria = erroriCategoria + Environment.NewLine + msgProgrData;
                            ClsDebug.ScriviLog(sPathLog, msgProgrData);
                        }
                    }

                    // Document checks run only for a category with no setup errors.
                    if (erroriCategoria == string.Empty)
                    {
                        ClsDebug.ScriviLog(sPathLog, "Inizio controlli documenti");
                        OnElaborazioneLotto(new EventArgsElaborazione(categorie.Count, i, "Inizio controlli sui documenti."));
                        int contatoreDocumenti = 0;
                        foreach (ClsASLottiCorpo lottoCorpo in blocco_CategorieDocumenti)
                        {
                            // Cancellation sets Cancel and leaves only this category's document
                            // loop. Later categories stop at their first document for the same
                            // reason, but the progressive checks after the loop still run.
                            if (worker != null && worker.CancellationPending)
                            {
                                eventworker.Cancel = true;
                                break;
                            }
                            contatoreDocumenti++;
                            OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, string.Format("Controlli su documento con id {0}", lottoCorpo.CodCampo.Value)));

                            using (ClsDocumento doc = ClsDocumento.GetDocumentoById(lottoCorpo.CodCategoria.Value, lottoCorpo.CodCampo.Value, false))
                            {
                                // A document that cannot be loaded is skipped without any message.
                                if (doc == null)
                                    continue;

                                // Unsigned documents are listed only when
                                // CreazioneXmlPostelInChiusuraLotti is on, and that list then
                                // blocks closing at the very end. With the parameter off, they get
                                // no signature-related check at all. Signed documents get the
                                // certificate expiry check (unless SaltaControlliFirmaValida is
                                // set) and the extension/content check on the signed file.
                                if (!doc.IsFirmato)
                                {
                                    if (parametri.CreazioneXmlPostelInChiusuraLotti)
                                    {
                                        Utility.Documento docNonFirmato = new Utility.Documento();
                                        docNonFirmato.idCategoria = doc.IdCategoria.Value;
                                        docNonFirmato.idDocumento = doc.IdDocumento.Value;
                                        LstDocumentiNonFirmati.Add(docNonFirmato);
                                    }
                                }
                                else
                                {
                                    #region " Controllo Scadenza Certificati "
                                    if (!SaltaControlliFirmaValida)
                                    {
                                        DateTime? dataScadenza = null;
                                        string erroreCertificato = "";
                                        // A certificate whose expiry date cannot be read is an
                                        // error, just like an expired one.
                                        if (doc.GetDataScadenzaCertificato(doc.PathCompletoFileFirmato, true, out dataScadenza, out erroreCertificato))
                                        {
                                            if (DateTime.Now > dataScadenza.Value)
                                            {
                                                string msgScadenza = "Nel record: " + doc.IdDocumento.ToString() + " la data di scadenza del certificato :'" + dataScadenza.Value.ToString() + "' è scaduta";
                                                erroriCategoria = erroriCategoria + Environment.NewLine + msgScadenza;
                                                OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgScadenza));
                                                ClsDebug.ScriviLog(sPathLog, msgScadenza);
                                            }
                                        }
                                        else
                                        {
                                            string msgCertificato = "Nel record: " + doc.IdDocumento.ToString() + " non è stato possibile estrarre la data di scadenza del certificato. Err:" + erroreCertificato;
                                            erroriCategoria = erroriCategoria + Environment.NewLine + msgCertificato;
                                            OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgCertificato));
                                            ClsDebug.ScriviLog(sPathLog, msgCertificato);
                                        }
                                    }
                                    #endregion

                                    string erroreEstensione = "";
                                    if (!doc.chekEstensioneMagicNumber(doc.PathCompletoFileFirmato, true, bAbilitatoFirma, doc.IsDocumentoCriptato, ref erroreEstensione))
                                    {
                                        string msgEstensione = "Nel record: " + doc.IdDocumento.ToString() + " controllo estensioni ammesse e coerenza estensione, contenuto file non superato. Err:" + erroreEstensione;
                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgEstensione;
                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgEstensione));
                                        ClsDebug.ScriviLog(sPathLog, msgEstensione);
                                    }
                                }

                                // controllo dei campi obbligatori e dell'anno di imposta
                                foreach (ClsAsCategorieDocumentiCorpo campo in campiCategoria)
                                {
                                    // Only category fields linked to a document-type field are
                                    // checked.
                                    if (!campo.CodCampoTipoDocumento.HasValue)
                                        continue;

                                    ValoriCorpoDocumento valoreCampo = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == campo.CodCampoCategoria.Value);
                                    // When a field is not filled, the type's alternative field
                                    // (CodCampoObbligatorietaAlternativa) can satisfy the rule
                                    // instead. The alternative is judged with the original field's
                                    // ammettiSpazio.
                                    bool bValorizzato = chekValorizzato(valoreCampo, campo.ammettiSpazio);
                                    if (!bValorizzato)
                                    {
                                        CorpoTipoDocumento corpotipodoc = CorpoTipoDocumento.GetByPk(campo.CodTipoDocumento.Value, campo.CodCampoTipoDocumento.Value);
                                        if (corpotipodoc != null && corpotipodoc.CodCampoObbligatorietaAlternativa.HasValue)
                                        {
                                            ClsAsCategorieDocumentiCorpo campoalternativo = campiCategoria.Find(x => x.CodCampoTipoDocumento.HasValue && x.CodCampoTipoDocumento.Value == corpotipodoc.CodCampoObbligatorietaAlternativa.Value);
                                            if (campoalternativo != null && campoalternativo.CodCampoCategoria.HasValue)
                                                bValorizzato = chekValorizzato(doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == campoalternativo.CodCampoCategoria.Value), campo.ammettiSpazio);
                                        }
                                    }

                                    if (!bValorizzato)
                                    {
                                        string msgObbligatori = "Nel record: " + doc.IdDocumento.ToString() + " risultano dei campi obbligatori (" + valoreCampo.CorpoCat.Descrizione + ") non correttamente valorizzati";
                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgObbligatori;
                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgObbligatori));
                                        ClsDebug.ScriviLog(sPathLog, msgObbligatori);
                                    }
                                    else if (campo.DataFineValiditaDocumenti || campo.DataInizioValiditaDocumenti)
                                    {
                                        // Year rule for validity-date fields. Values of type "D"
                                        // are parsed as dates and other values as whole years; a
                                        // value that does not parse is not checked. The numeric
                                        // branch requires an exact match with the tax year, with
                                        // no exceptions.
                                        if (campo.CategoriaTipo == "D")
                                        {
                                            DateTime dataCampo;
                                            if (DateTime.TryParse(valoreCampo.Valore, out dataCampo) && AnnoImpostaZalveNix.HasValue && dataCampo.Year != AnnoImpostaZalveNix.Value)
                                            {
                                                string msgAnno = "Nel record: " + doc.IdDocumento.ToString() + " risulta il campo   (" + valoreCampo.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaZalveNix.ToString();
                                                // For a date year other than tax year N, there are
                                                // three cases. With no intermediary and no allowed
                                                // back years, it is an error. With K allowed back
                                                // years, years N-K through N-1 pass; for N=10 and
                                                // K=2, years 8 and 9 pass and 7 fails unless
                                                // bSaltaControlliData is set. With an intermediary
                                                // and K=0, only N+1 passes, again unless
                                                // bSaltaControlliData is set.
                                                if (!bIntermediarioUsato && anniPrecedentiAmmessi == 0)
                                                {
                                                    erroriCategoria = erroriCategoria + Environment.NewLine + msgAnno;
                                                    OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgAnno));
                                                    ClsDebug.ScriviLog(sPathLog, msgAnno);
                                                }
                                                else if (anniPrecedentiAmmessi > 0)
                                                {
                                                    if (dataCampo.Year >= AnnoImpostaZalveNix.Value - anniPrecedentiAmmessi && dataCampo.Year <= AnnoImpostaZalveNix.Value)
                                                        continue;

                                                    if (!bSaltaControlliData)
                                                    {
                                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgAnno;
                                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgAnno));
                                                        ClsDebug.ScriviLog(sPathLog, msgAnno);
                                                    }
                                                }
                                                else if (bIntermediarioUsato)
                                                {
                                                    if (dataCampo.Year != AnnoImpostaZalveNix.Value + 1 && !bSaltaControlliData)
                                                    {
                                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgAnno;
                                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgAnno));
                                                        ClsDebug.ScriviLog(sPathLog, msgAnno);
                                                    }
                                                }
                                            }
                                        }
                                        else
                                        {
                                            int annoCampo;
                                            if (int.TryParse(valoreCampo.Valore, out annoCampo) && AnnoImpostaZalveNix.HasValue && annoCampo != AnnoImpostaZalveNix.Value)
                                            {
                                                string msgAnnoNumerico = "Nel record: " + doc.IdDocumento.ToString() + " risulta il campo   (" + valoreCampo.CorpoCat.Descrizione + ") non correttamente valorizzato per il  campo  anno di imposta: " + AnnoImpostaZalveNix.ToString();
                                                erroriCategoria = erroriCategoria + Environment.NewLine + msgAnnoNumerico;
                                                OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgAnnoNumerico));
                                                ClsDebug.ScriviLog(sPathLog, msgAnnoNumerico);
                                            }
                                        }
                                    }
                                }

                                // controllo dei campi di rottura
                                foreach (ValoriCorpoDocumento corpodoc in doc.ValoriCorpo)
                                {
                                    // Only values of fields linked to a document-type field are
                                    // compared with the lot's break values, trimmed and
                                    // case-insensitive, so "ABC " matches "abc".
                                    if (campiCategoria.FindAll(x => x.NumCampo.Value == corpodoc.CorpoCat.NumCampo.Value && x.CodCampoTipoDocumento.HasValue).Count == 0)
                                        continue;

                                    if (campoRottura1 != null && campoRottura1.CodCampoCategoria == corpodoc.CorpoCat.NumCampo.Value
                                        && corpodoc.Valore.ToLower().Trim() != ValoreCampoRottura.ToLower().Trim())
                                    {
                                        string msgValoreRottura1 = "Nella categoria per il record numero: " + doc.IdDocumento.ToString() + " il campo di rottura (" + corpodoc.CorpoCat.Descrizione + ") ha valore " + corpodoc.Valore + " diverso da " + ValoreCampoRottura + " previsto dal lotto.";
                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgValoreRottura1;
                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgValoreRottura1));
                                        ClsDebug.ScriviLog(sPathLog, msgValoreRottura1);
                                    }
                                    if (campoRottura2 != null && campoRottura2.CodCampoCategoria == corpodoc.CorpoCat.NumCampo.Value
                                        && corpodoc.Valore.ToLower().Trim() != ValoreCampoRottura2.ToLower().Trim())
                                    {
                                        string msgValoreRottura2 = "Nella categoria per il record numero: " + doc.IdDocumento.ToString() + " il campo di rottura (" + corpodoc.CorpoCat.Descrizione + ") ha valore " + corpodoc.Valore + " diverso da " + ValoreCampoRottura2 + " previsto dal lotto.";
                                        erroriCategoria = erroriCategoria + Environment.NewLine + msgValoreRottura2;
                                        OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgValoreRottura2));
                                        ClsDebug.ScriviLog(sPathLog, msgValoreRottura2);
                                    }
                                }

                                // A document whose stored file is missing adds an error, and the
                                // message also repeats the category's errors gathered so far.
                                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(doc.PathCompletoFile, true))
                                {
                                    string msgFile = "Record " + doc.IdDocumento.ToString() + " ha associato un file inesistente";
                                    erroriCategoria = erroriCategoria + Environment.NewLine + msgFile;
                                    ClsDebug.ScriviLog(sPathLog, msgFile);
                                    msgFile = "Controlli Categoria " + ClsCategoria.TrovaNomeCategoria(categorie[i]) + ":" + Environment.NewLine + erroriCategoria;
                                    erroriCategoria = erroriCategoria + Environment.NewLine + msgFile;
                                    OnElaborazioneLotto(new EventArgsElaborazione(blocco_CategorieDocumenti.Count, contatoreDocumenti, msgFile));
                                    ClsDebug.ScriviLog(sPathLog, msgFile);
                                }
                            }
                        }
                        ClsDebug.ScriviLog(sPathLog, "Fine controlli documenti.");
                        OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Fine controlli sui documenti"));
                    }

                    // The first category with errors ends the validation. Its messages are
                    // appended to errore under the category's name.
                    if (erroriCategoria != string.Empty)
                    {
                        errore = errore + Environment.NewLine + "Controlli Categoria " + ClsCategoria.TrovaNomeCategoria(categorie[i]) + ":" + Environment.NewLine + erroriCategoria;
                        ClsDebug.ScriviLog(sPathLog, "RIEPILOGO ERRORI CATEGORIA: " + ClsCategoria.TrovaNomeCategoria(categorie[i]));
                        ClsDebug.ScriviLog(sPathLog, erroriCategoria);
                        ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                        return false;
                    }
                    ClsDebug.ScriviLog(sPathLog, "Fine controlli categoria." + categorie[i].ToString());
                }

                ClsDebug.ScriviLog(sPathLog, "Inizio controlli progressivi.");
                OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli progressivi numerici."));
                if (tipoDoc.AmmetteControlloProgressivi)
                {
                    // Break values narrow the neighbour search only as far as the type has
                    // CampoControlloProgrLottoPrecedenti fields: one such field adds the first
                    // value, two or more add both.
                    campiTipoDoc = corpoTipoDoc.FindAll(x => x.CampoControlloProgrLottoPrecedenti);
                    string valoreRottura1 = "";
                    string valoreRottura2 = "";
                    bool bAddValoreRottura1 = false;
                    bool bAddValoreRottura2 = false;
                    if (campiTipoDoc.Count > 0)
                    {
                        bAddValoreRottura1 = true;
                        valoreRottura1 = ValoreCampoRottura;
                    }
                    if (campiTipoDoc.Count > 1)
                    {
                        bAddValoreRottura2 = true;
                        valoreRottura2 = ValoreCampoRottura2;
                    }
                    ClsASLottiTestata lottoPrecedente = GetPrecedente(bAddValoreRottura1, valoreRottura1, bAddValoreRottura2, valoreRottura2);
                    ClsASLottiTestata lottoSuccessivo = GetSuccessivo(bAddValoreRottura1, valoreRottura1, bAddValoreRottura2, valoreRottura2);

                    if (bProgressivoNumerico)
                    {
                        string erroreLettura = "";
                        // The progressive's column is found in each category through the field
                        // linked to the type's numeric progressive. Values from every category are
                        // merged and sorted ascending, so the lot's numbering spans all its
                        // categories.
                        int? TipoDocumentoCodCampo = corpoTipoDoc.Find(x => x.ProgressivoNumerico).CodCampo;
                        List<int> progressivi = new List<int>();
                        for (int j = 0; j < categorie.Count; j++)
                        {
                            ClsAsCategorieDocumentiCorpo_Collection campiCat = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[j], true);
                            string columnName = campiCat.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampo.Value).Nome;
                            DataTable dtRecord = ClsCategoria.GetRecordCategoriaByLotto(categorie[j], Codice.Value, out erroreLettura);
                            if (erroreLettura != "")
                            {
                                errore = errore + "Errore nella lettura dei dati." + erroreLettura;
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata");
                                return false;
                            }
                            if (dtRecord != null)
                                progressivi.AddRange(dtRecord.Rows.OfType<DataRow>().Select(dr => Convert.ToInt32(dr[columnName])).ToList());
                        }
                        progressivi.Sort();

                        // The first number must follow the previous lot's last one, so a previous
                        // lot ending at 120 requires 121. With no previous lot and the
                        // ProgrNumericiDaUno parameter on, the first number must be 1.
                        if (lottoPrecedente != null && !SaltaControlliProgrConAltriLotti)
                        {
                            if (progressivi[0] != lottoPrecedente.FineProgressivo + 1)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "- Il primo progressivo del lotto deve avere valore " + (lottoPrecedente.FineProgressivo + 1).ToString() + ", invece ha valore " + progressivi[0].ToString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                return false;
                            }
                        }

                        if (!SaltaControlliProgrConAltriLotti && lottoPrecedente == null && ClsASFDParametri.GetRecordParametri().ProgrNumericiDaUno && progressivi[0] != 1)
                        {
                            errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "- Il primo progressivo del lotto deve avere valore 1, invece ha valore " + progressivi[0].ToString();
                            ClsDebug.ScriviLog(sPathLog, errore);
                            ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                            return false;
                        }

                        if (!SaltaControlliProgrInLotto)
                        {
                            bool bProgressiviCoerenti = true;
                            // Walks the sorted numbers and reports every break. For [121, 122,
                            // 124, 124], it reports missing numbers 123 to 123 when it reaches the
                            // first 124, then a duplicate 124. All breaks are gathered before
                            // returning false.
                            for (int k = 1; k < progressivi.Count; k++)
                            {
                                if (progressivi[k] != progressivi[k - 1] + 1)
                                {
                                    errore = errore + Environment.NewLine + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:";
                                    if (progressivi[k] > progressivi[k - 1] + 1)
                                    {
                                        string msgMancanti = "- Mancano i documenti con campo progressivo che va da " + (progressivi[k - 1] + 1).ToString() + " a " + (progressivi[k] - 1).ToString() + Environment.NewLine;
                                        errore = errore + msgMancanti;
                                        ClsDebug.ScriviLog(sPathLog, msgMancanti);
                                    }
                                    else
                                    {
                                        string msgDuplicati = "- Ci sono più documenti con campo progressivo con valore " + progressivi[k].ToString() + Environment.NewLine;
                                        errore = errore + msgDuplicati;
                                        ClsDebug.ScriviLog(sPathLog, msgDuplicati);
                                    }
                                    bProgressiviCoerenti = false;
                                }
                            }
                            if (!bProgressiviCoerenti)
                                return false;
                        }

                        // The last number must sit right before the next lot's first one, so a
                        // next lot starting at 181 requires 180.
                        if (lottoSuccessivo != null && !SaltaControlliProgrConAltriLotti)
                        {
                            if (progressivi[progressivi.Count - 1] != lottoSuccessivo.InizioProgressivo - 1)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "-L'ultimo progressivo del lotto deve avere valore " + (lottoSuccessivo.InizioProgressivo - 1).ToString() + ", invece ha valore " + progressivi[progressivi.Count - 1].ToString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                return false;
                            }
                        }

                        // The lot takes its range from the smallest and largest numbers only after
                        // every check has passed. ChiudiLotto's Update then stores it.
                        InizioProgressivo = progressivi[0];
                        FineProgressivo = progressivi[progressivi.Count - 1];
                    }

                    OnElaborazioneLotto(new EventArgsElaborazione(0, 0, "Controlli prorogressivi data"));
                    if (bProgressivoData)
                    {
                        string erroreLettura = "";
                        // Each row gives a from/to pair, and the pairs are sorted by start date. A
                        // first start on or before the previous lot's end fails. Each pair after
                        // the first must not start after its own end, and must start after the
                        // previous pair's end: a pair ending on day 10 must be followed by one
                        // starting on day 11 or later.
                        int? TipoDocumentoCodCampoProgressivoDataA = corpoTipoDoc.Find(x => x.ProgressivoDataA).CodCampo;
                        int? TipoDocumentoCodCampoProgressivoDataDA = corpoTipoDoc.Find(x => x.ProgressivoDataDa).CodCampo;
                        List<ProgressivoData> progressiviData = new List<ProgressivoData>();
                        for (int j = 0; j < categorie.Count; j++)
                        {
                            ClsAsCategorieDocumentiCorpo_Collection campiCat = ClsAsCategorieDocumentiCorpo.GetByCodiceCategoria(categorie[j], true);
                            string columnNameDataA = campiCat.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampoProgressivoDataA.Value).Nome;
                            string columnNameDataDA = campiCat.Find(x => x.CodCampoTipoDocumento == TipoDocumentoCodCampoProgressivoDataDA.Value).Nome;
                            DataTable dtRecord = ClsCategoria.GetRecordCategoriaByLotto(categorie[j], Codice.Value, out erroreLettura);
                            if (erroreLettura != "")
                            {
                                errore = errore + "Errore nella lettura dei dati." + erroreLettura;
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                return false;
                            }
                            if (dtRecord != null)
                                progressiviData.AddRange(dtRecord.Rows.OfType<DataRow>().Select(dr => new ProgressivoData { DataFine = Convert.ToDateTime(dr[columnNameDataA]), DataInizio = Convert.ToDateTime(dr[columnNameDataDA]) }).ToList());
                        }
                        progressiviData = progressiviData.OrderBy(x => x.DataInizio).ToList();

                        if (lottoPrecedente != null && !SaltaControlliProgrConAltriLotti)
                        {
                            if (progressiviData[0].DataInizio <= lottoPrecedente.FineProgressivoData.Value)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "Il primo progressivo del lotto deve avere data inizio > " + lottoPrecedente.FineProgressivoData.Value.ToShortDateString() + ", invece ha valore " + progressiviData[0].DataInizio.ToShortDateString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                return false;
                            }
                        }

                        if (!SaltaControlliProgrInLotto)
                        {
                            for (int k = 1; k < progressiviData.Count; k++)
                            {
                                if (progressiviData[k].DataInizio > progressiviData[k].DataFine)
                                {
                                    errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + " E' stato rilevato un documento che ha campo progressivo da data maggiore rispetto al campo progressivo a data. Campo da data: " + progressiviData[k].DataInizio.ToShortDateString() + " campo a data: " + progressiviData[k].DataFine.ToShortDateString();
                                    ClsDebug.ScriviLog(sPathLog, errore);
                                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                    return false;
                                }
                                if (progressiviData[k].DataInizio <= progressiviData[k - 1].DataFine)
                                {
                                    errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "- Rilevata un incongruenza, un documento ha il campo progressivo a data con valore " + progressiviData[k - 1].DataFine.ToString() + " ma il successivo documento ha campo progressivo da data con valore " + progressiviData[k].DataInizio.ToString() + "; quest'ultima data deve essere successiva alla prima";
                                    ClsDebug.ScriviLog(sPathLog, errore);
                                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                    return false;
                                }
                            }
                        }

                        if (lottoSuccessivo != null && !SaltaControlliProgrConAltriLotti)
                        {
                            // The last end must fall strictly before the next lot's start.
                            if (progressiviData[progressiviData.Count - 1].DataFine >= lottoSuccessivo.InizioProgressivoData)
                            {
                                errore = errore + "INCOERENZE NEI PROGRESSIVI DEL LOTTO:" + Environment.NewLine + "- L'ultimo progressivo del lotto deve avere data fine < " + lottoSuccessivo.InizioProgressivoData.Value.ToShortDateString() + ", invece ha valore " + progressiviData[progressiviData.Count - 1].DataFine.ToShortDateString();
                                ClsDebug.ScriviLog(sPathLog, errore);
                                ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                                return false;
                            }
                        }

                        // On success the lot's date range becomes the earliest start and the
                        // latest end.
                        InizioProgressivoData = progressiviData[0].DataInizio;
                        FineProgressivoData = progressiviData[progressiviData.Count - 1].DataFine;
                    }
                }
                ClsDebug.ScriviLog(sPathLog, "Fine controlli progressivi.");

                // Unsigned documents block closing only here, after every other check, so the
                // returned LstDocumentiNonFirmati is complete for a caller that signs them and
                // retries, as AllineamentoLotto does.
                if (parametri.CreazioneXmlPostelInChiusuraLotti && LstDocumentiNonFirmati.Count > 0)
                {
                    errore = errore + Environment.NewLine + "Controlli documenti firmati. Esistono documenti non firmati, non è possibile chiudere il lotto.";
                    ClsDebug.ScriviLog(sPathLog, errore);
                    ClsDebug.ScriviLog(sPathLog, "Elaborazione terminata.");
                    return false;
                }
                ClsDebug.ScriviLog(sPathLog, "Fine controlli file firmati.");
                return true;
            }
            catch (Exception ex)
            {
                errore = errore + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Decides by field type whether a value counts as filled. Type "A" needs non-empty text,
        /// and also non-blank text unless blanks are allowed. Type "D" needs any non-empty text.
        /// Type "N" needs an integer above 0, and type "V" a decimal above 0. So "0", "-3" and
        /// "abc" leave a numeric field unfilled, and "   " fills a text field only with
        /// ammettivuoto. Any other type never counts as filled.
        /// </summary>
        private static bool chekValorizzato(ValoriCorpoDocumento corpodocAss,bool ammettivuoto)
        {
            bool isValorizzato = false;
            if (corpodocAss.CorpoCat.Tipo == "A" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                if (ammettivuoto)
                    isValorizzato = true;
                else if (!string.IsNullOrEmpty(corpodocAss.Valore.Trim()))
                    isValorizzato = true;
            }
            if (corpodocAss.CorpoCat.Tipo == "D" && !string.IsNullOrEmpty(corpodocAss.Valore))
                isValorizzato = true;
            if (corpodocAss.CorpoCat.Tipo == "N" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                int ValoreNumero = 0;
                Int32.TryParse(corpodocAss.Valore, out ValoreNumero);
                if (ValoreNumero > 0)
                    isValorizzato = true;
            }

            if (corpodocAss.CorpoCat.Tipo == "V" && !string.IsNullOrEmpty(corpodocAss.Valore))
            {
                decimal ValoreNumero = 0;
                Decimal.TryParse(corpodocAss.Valore, out ValoreNumero);
                if (ValoreNumero > 0)
                    isValorizzato = true;
            }
            return isValorizzato;
        }

        /// <summary>
        /// One (category, document id) pair per lot body row, in body order; empty when the body
        /// cannot be read.
        /// </summary>
        public static List<Utility.Documento> GetDocumentiPerLotto(object codLotto)
        {
            List<Utility.Documento> GetDocumentiPerLotto = new List<Utility.Documento>();

            ClsASLottiCorpo_Collection lottoCorpo = ClsASLottiCorpo.GetByLotto(codLotto);
            if (lottoCorpo != null)
            {
                foreach (ClsASLottiCorpo item in lottoCorpo)
                {                    
                    GetDocumentiPerLotto.Add(new Utility.Documento(item.CodCategoria.Value, item.CodCampo.Value));                    
                }
            }
            return GetDocumentiPerLotto;

        }

        /// <summary>
        /// Applies three rules in order. If IsUtenteAbilitatoModulo for GestioneLotti answers true,
        /// the call fails with the view-only message. Next, the parameters must name a group in
        /// CodGruppo. Finally, the current login must belong to that group. Errore carries the
        /// reason; Valida and ValidaCancellazione ignore that text and report their own error code.
        /// </summary>
        public static bool IsUtenteAbilitatoLotti(out string Errore)
        {
            Errore = "";
            //Utente associato all'applicazione Gestione Lotti
            if (new Lanveren.BusinessObject.GestoreFramework.ClsSecurity(null).IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.GestioneLotti, false))
            {
                Errore = "Funzione non abilitata in visualizzazione.";
                return false;
            }
            else
            {
                // Esistenza del gruppo nei parametri
                ClsASFDParametri parametri = ClsASFDParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(parametri?.CodGruppo))
                {
                    Errore = "Gruppo abilitato alla gestione dei lotti non censito.";
                    return false;
                }
                // Appartenenza dell'utente al gruppo
                List<Lanveren.Model.DB.Gruppi_AssociazioneUtenti> l1 = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == parametri.CodGruppo);


                if (l1 == null | l1.Count == 0)
                {
                    Errore = "Utente non censito nel gruppo amministratore dei lotti. Gruppo:" + parametri.CodGruppo;
                    return false;
                }
            }

            return true;

        }

        /// <summary>
        /// Same parameter and group-membership check as above, against CodGruppoVerificatore and
        /// without the module test.
        /// </summary>
        public static bool IsUtenteVerificatore(out string Errore)
        {
            Errore = "";
            // Esistenza del gruppo nei parametri
            ClsASFDParametri parametri = ClsASFDParametri.GetRecordParametri();
            if (string.IsNullOrEmpty(parametri?.CodGruppoVerificatore))
            {
                Errore = "Gruppo abilitato alla gestione dei lotti non censito.";
                return false;
            }
            // Appartenenza dell'utente al gruppo
            List<Lanveren.Model.DB.Gruppi_AssociazioneUtenti> l1 = Lanveren.Model.DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login).FindAll(x => x.CodGruppo == parametri.CodGruppoVerificatore);
            if (l1 == null | l1.Count == 0)
            {
                Errore = "Utente non censito nel gruppo dei verificatori dei lotti. Gruppo:" + parametri.CodGruppoVerificatore;
                return false;
            }

            return true;

        }
        
        public static bool IsUtenteConservatore()
        {
            // Delegates to the company rights table for the current login and company.
            return Lanveren.Model.DB.DirittiGruppiDitta.GetConservazioneSost(ClsFramework.Login, ClsFramework.CodiceDitta);
        }

        #endregion

        #endregion

        #region " Ereditate/Interfacce "

        /// <summary>
        /// Copies a database record into a new object. The "S"/"N" columns become booleans, with
        /// anything other than "S", including null, read as false. The object comes from the
        /// parameterless constructor, so Init runs first and every field listed here then
        /// overwrites its default. On a copy failure it logs and returns null, and the collection
        /// helpers add that null as it is.
        /// </summary>
        private static ClsASLottiTestata GetDB(Lanveren.Model.DB.AS_Lotti_Testata db)
        {
            try
            {
                ClsASLottiTestata tmpdoc = new ClsASLottiTestata()
                {
                    Codice = db.Codice,
                    CodiceDitta = db.CodiceDitta,
                    CodDescrittivo = db.CodDescrittivo,
                    TipoDocumento = db.TipoDocumento,
                    ClasseRaggruppamento = db.ClasseRaggruppamento,
                    Stato = db.Stato,
                    DataCreazione = db.DataCreazione,
                    DataChiusura = db.DataChiusura,
                    DataFirma = db.DataFirma,
                    InizioProgressivo = db.InizioProgressivo,
                    FineProgressivo = db.FineProgressivo,
                    InizioProgressivoData = db.InizioProgressivoData,
                    FineProgressivoData = db.FineProgressivoData,
                    ValoreCampoRottura = db.ValoreCampoRottura,
                    CodSupportoArchiviazioneMassa = db.CodSupportoArchiviazioneMassa,
                    Note = db.Note,
                    ValoreCampoRottura2 = db.ValoreCampoRottura2,

                    SaltaControlliProgrConAltriLotti = db.SaltaControlliProgrConAltriLotti == "S" ? true : false,
                    NomeXmlPerInvioAPostel = db.NomeXmlPerInvioAPostel,
                    RespintoDaPostel = db.RespintoDaPostel == "S" ? true : false,
                    AnnoImpostaZalveNix = db.AnnoImpostaZalveNix,
                    CodiceAnagraficaDittaZalveNix = db.CodiceAnagraficaDittaZalveNix,
                    SaltaControlliProgrInLotto = db.SaltaControlliProgrInLotto == "S" ? true : false,
                    SaltaControlliFirmaValida = db.SaltaControlliFirmaValida == "S" ? true : false,
                    DataUltimaVerificaIntegrita = db.DataUltimaVerificaIntegrita,
                    DataUltimaModifica = db.DataUltimaModifica,
                    StatoDocEasy = db.StatoDocEasy,
                    ScartiDocEasy = db.ScartiDocEasy,
                    NomePacchettoVersamentoArancia = db.NomePacchettoVersamentoArancia,
                    NomeRapportoVersamentoArancia = db.NomeRapportoVersamentoArancia,
                    StatoArancia = db.StatoArancia,
                    RdVArancia = db.RdVArancia,

                    PDV_Codice = db.PDV_Codice,
                    PDV_VersioneSoftware = db.PDV_VersioneSoftware,
                    PDV_ProduttoreSoftware = db.PDV_ProduttoreSoftware,
                    PDV_DataCreazione = db.PDV_DataCreazione,
                    PDV_Stato = db.PDV_Stato,
                    PDV_utente = db.PDV_utente,
                    PDV_Produttore_Nome = db.PDV_Produttore_Nome,
                    PDV_Produttore_CodFiscale = db.PDV_Produttore_CodFiscale,
                    PDV_Destinatario_Nome = db.PDV_Destinatario_Nome,
                    PDV_Destinatario_CodFiscale = db.PDV_Destinatario_CodFiscale,
                    PDA_Codice = db.PDA_Codice,
                    PDA_VersioneSoftware = db.PDA_VersioneSoftware,
                    PDA_ProduttoreSoftware = db.PDA_ProduttoreSoftware,
                    PDA_DataCreazione = db.PDA_DataCreazione,
                    PDA_Stato = db.PDA_Stato,
                    PDA_utente = db.PDA_utente,
                    PDA_ResponsabileConservazione_Nome = db.PDA_ResponsabileConservazione_Nome,
                    PDA_PDA_ResponsabileConservazione_CodFiscale = db.PDA_PDA_ResponsabileConservazione_CodFiscale,

                    StatoFenberia = db.StatoFenberia,
                    ID_LavorazioneFenberia = db.ID_LavorazioneFenberia,
                    RdVFenberia = db.RdVFenberia,
                    PDA_Versione = db.PDA_Versione,
                    PDA_ID = db.PDA_ID,
                    PDA_NomeFilePIndex = db.PDA_NomeFilePIndex,
                };
                return tmpdoc;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: booleans go back as "S"/"N". CodiceLottoNaturay and bSelezionato are
        /// not copied in either direction. Insert, Update and Delete all write through the record
        /// built here.
        /// </summary>
        private Model.DB.AS_Lotti_Testata ValorizzaRecordByDB()
        {
            try
            {
                Model.DB.AS_Lotti_Testata record = new Model.DB.AS_Lotti_Testata()
                {
                    Codice = this.Codice,
                    CodiceDitta = this.CodiceDitta,
                    CodDescrittivo = this.CodDescrittivo,
                    TipoDocumento = this.TipoDocumento,
                    ClasseRaggruppamento = this.ClasseRaggruppamento,
                    Stato = this.Stato,
                    DataCreazione = this.DataCreazione,
                    DataChiusura = this.DataChiusura,
                    DataFirma = this.DataFirma,
                    InizioProgressivo = this.InizioProgressivo,
                    FineProgressivo = this.FineProgressivo,
                    InizioProgressivoData = this.InizioProgressivoData,
                    FineProgressivoData = this.FineProgressivoData,
                    ValoreCampoRottura = this.ValoreCampoRottura,
                    CodSupportoArchiviazioneMassa = this.CodSupportoArchiviazioneMassa,
                    Note = this.Note,
                    ValoreCampoRottura2 = this.ValoreCampoRottura2,
                    SaltaControlliProgrConAltriLotti = this.SaltaControlliProgrConAltriLotti ? "S" : "N",
                    NomeXmlPerInvioAPostel = this.NomeXmlPerInvioAPostel,
                    RespintoDaPostel = this.RespintoDaPostel ? "S" : "N",
                    AnnoImpostaZalveNix = this.AnnoImpostaZalveNix,
                    CodiceAnagraficaDittaZalveNix = this.CodiceAnagraficaDittaZalveNix,
                    SaltaControlliProgrInLotto = this.SaltaControlliProgrInLotto ? "S" : "N",
                    SaltaControlliFirmaValida = this.SaltaControlliFirmaValida ? "S" : "N",
                    DataUltimaVerificaIntegrita = this.DataUltimaVerificaIntegrita,
                    DataUltimaModifica = this.DataUltimaModifica,
                    StatoDocEasy = this.StatoDocEasy,
                    ScartiDocEasy = this.ScartiDocEasy,
                    NomePacchettoVersamentoArancia = this.NomePacchettoVersamentoArancia,
                    NomeRapportoVersamentoArancia = this.NomeRapportoVersamentoArancia,
                    StatoArancia = this.StatoArancia,
                    RdVArancia = this.RdVArancia,

                    PDV_Codice = this.PDV_Codice,
                    PDV_VersioneSoftware = this.PDV_VersioneSoftware,
                    PDV_ProduttoreSoftware = this.PDV_ProduttoreSoftware,
                    PDV_DataCreazione = this.PDV_DataCreazione,
                    PDV_Stato = this.PDV_Stato,
                    PDV_utente = this.PDV_utente,
                    PDV_Produttore_Nome = this.PDV_Produttore_Nome,
                    PDV_Produttore_CodFiscale = this.PDV_Produttore_CodFiscale,
                    PDV_Destinatario_Nome = this.PDV_Destinatario_Nome,
                    PDV_Destinatario_CodFiscale = this.PDV_Destinatario_CodFiscale,

                    PDA_Codice = this.PDA_Codice,
                    PDA_VersioneSoftware = this.PDA_VersioneSoftware,
                    PDA_ProduttoreSoftware = this.PDA_ProduttoreSoftware,
                    PDA_DataCreazione = this.PDA_DataCreazione,
                    PDA_Stato = this.PDA_Stato,
                    PDA_utente = this.PDA_utente,
                    PDA_ResponsabileConservazione_Nome = this.PDA_ResponsabileConservazione_Nome,
                    PDA_PDA_ResponsabileConservazione_CodFiscale = this.PDA_PDA_ResponsabileConservazione_CodFiscale,

                    StatoFenberia = this.StatoFenberia,
                    ID_LavorazioneFenberia = this.ID_LavorazioneFenberia,
                    RdVFenberia = this.RdVFenberia,
                    PDA_Versione = this.PDA_Versione,
                    PDA_ID = this.PDA_ID,
                    PDA_NomeFilePIndex = this.PDA_NomeFilePIndex,
                };
                return record;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        #region " Get "

        /// <summary>
        /// Returns null both when no lot has this key and when the read throws; only the second
        /// case is logged.
        /// </summary>
        public static ClsASLottiTestata GetByPk(Object Codice)
        {
            try
            {
                Model.DB.AS_Lotti_Testata db = Model.DB.AS_Lotti_Testata.GetByPk(Codice);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        #endregion

        #region " CRUD "

        /// <summary>
        /// Validates first, then takes the next key as the stored maximum plus one (a maximum of 41
        /// gives 42), and falls back to the framework company when CodiceDitta is empty. Valida
        /// runs before the key is assigned, so the CodDescrittivo uniqueness check sees the key as
        /// it was, null for a new lot. Returns the data layer's result, or -1 on a failed
        /// validation or an exception.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (Valida() == false)
                    return -1;

                this.Codice = Lanveren.Model.DB.AS_Lotti_Testata.GetMax() + 1;

                if (string.IsNullOrEmpty(CodiceDitta))
                    CodiceDitta = ClsFramework.CodiceDitta;

                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }

        /// <summary>
        /// Every state change in this class saves through here, so Valida's rules also apply to
        /// closing, signing and reopening. Returns -1 when validation fails or the write throws.
        /// </summary>
        public int Update()
        {
            try
            {
                if (Valida() == false)
                    return -1;

                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Deletes only after ValidaCancellazione passes, using the record's DeleteCascate.
        /// </summary>
        public int Delete()
        {
            try
            {
                if (ValidaCancellazione() == false)
                    return -1;

                return ValorizzaRecordByDB().DeleteCascate();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        #endregion

        #region " Validazione "

        /// <summary>
        /// Checks in order, stopping at the first failure with its own error code: lots permission;
        /// CodDescrittivo present, at most 100 characters and unique; tax year present;
        /// TipoDocumento present; a ClasseRaggruppamento when the type allows progressive control;
        /// CheckLottoApertoValido for an open lot; and Note at most 1000 characters. Along the way
        /// it also changes values: dates below the 1900 date are lifted to it, and an empty
        /// PDA_Stato becomes a single space, even when a later check then fails.
        /// </summary>
        public bool Valida()
        {
            try
            {
                string Errore = "";
                if (!IsUtenteAbilitatoLotti(out Errore))
                {
                    ClsException.GestException(enumErrore.E_676, enumErrorType.ATTENZIONE);
                    return false;
                }
                // campo "cod. descrittivo" : obbligatorio
                if (string.IsNullOrEmpty(CodDescrittivo))
                {
                    ClsException.GestException(enumErrore.E_2318, enumErrorType.ATTENZIONE);
                    return false;
                }
                if (CodDescrittivo.Length > 100)
                {
                    ClsException.GestException(enumErrore.E_1955, enumErrorType.ATTENZIONE);
                    return false;
                }
                //Codice descrittivo univoco
                if (!Lanveren.Model.DB.AS_Lotti_Testata.ChekcodDescrittivoUnivoco(CodDescrittivo, Codice))
                {
                    ClsException.GestException(enumErrore.E_2405, enumErrorType.ATTENZIONE);
                    return false;
                }
                // campo "AnnoImpostaZalveNix" : obbligatorio
                if (AnnoImpostaZalveNix == null)
                {
                    ClsException.GestException(enumErrore.E_1308, enumErrorType.ATTENZIONE);
                    return false;
                }
                if (DataUltimaVerificaIntegrita != null)
                    if (DataUltimaVerificaIntegrita < DateTime.Parse("01/01/1900"))
                        DataUltimaVerificaIntegrita = DateTime.Parse("01/01/1900");

                if (DataUltimaModifica != null)
                    if (DataUltimaModifica < DateTime.Parse("01/01/1900"))
                        DataUltimaModifica = DateTime.Parse("01/01/1900");

                if (string.IsNullOrEmpty(PDA_Stato))
                    PDA_Stato = " ";

                if (!TipoDocumento.HasValue)
                {
                    ClsException.GestException(enumErrore.E_2949, enumErrorType.ATTENZIONE);
                    return false;
                }

                if (TestaTipoDocumento.GetByPk(TipoDocumento.Value).AmmetteControlloProgressivi)
                {
                    if (string.IsNullOrEmpty(ClasseRaggruppamento))
                    {
                        ClsException.GestException(enumErrore.E_2867, enumErrorType.ATTENZIONE);
                        return false;
                    }
                }
                // Controllo se lotto aperto
                if (Stato == "A")
                {
                    if (!Lanveren.Model.DB.AS_Lotti_Testata.CheckLottoApertoValido(Codice, TipoDocumento, ClasseRaggruppamento, CodiceDitta))
                    {
                        ClsException.GestException(enumErrore.E_2511, enumErrorType.ATTENZIONE);
                        return false;
                    }
                }

                //controllo su note 
                if (Note.Length > 1000)
                {
                    ClsException.GestException(enumErrore.E_2771, enumErrorType.ATTENZIONE);
                    return false;

                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Valida");
                return false;
            }
        }

        /// <summary>
        /// Delegates the split to the data layer. Both outcomes show a message through
        /// ClsException: the data layer's error text on failure, or an information message on
        /// success.
        /// </summary>
        public static bool SpezzaLotto(int codLottoOriginale, string DescLotto, int NumeroDocInLotto)
        {
            try
            {
                string Errore = "";
                bool ret = Model.DB.AS_Lotti_Testata.SpezzaLotto(codLottoOriginale, DescLotto, NumeroDocInLotto, ref Errore);
                if (ret == false)
                    ClsException.GestException(Errore, enumErrorType.ERRORE, "SpezzaLotto");
                else
                    ClsException.GestException("Elaborazione terminata.", enumErrorType.INFORMAZIONE, "SpezzaLotto");
                return ret;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SpezzaLotto");
                return false;
            }
        }

        /// <summary>
        /// Checks the state twice. The in-memory Stato and the stored value from GetStatoLotto must
        /// both be "A", so a lot closed in another session after it was loaded cannot be deleted.
        /// </summary>
        public bool ValidaCancellazione()
        {
            try
            {
                // Il lotto dev essere aperto
                if (Stato != "A")
                {
                    ClsException.GestException(enumErrore.E_2477, enumErrorType.ERRORE);
                    return false;
                }
                if (Model.DB.AS_Lotti_Testata.GetStatoLotto(Codice) != "A")
                {
                    ClsException.GestException(enumErrore.E_2477, enumErrorType.ERRORE);
                    return false;
                }
                // Verifica privilegi dell'utente nella gestione dei lotti
                string Errore = "";
                if (!IsUtenteAbilitatoLotti(out Errore))
                {
                    ClsException.GestException(enumErrore.E_676, enumErrorType.ATTENZIONE);
                    return false;
                }


                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaCancellazione");
                return false;
            }
        }

        #endregion

        #region " ByMethod "

        /// <summary>
        /// The argument is passed unchanged to the data layer. Returns an empty collection when
        /// nothing matches and null on error.
        /// </summary>
        public static ClsASLottiTestata_Collection GetByCodiceDitta(Object CodiceAnagraficaDittaZalveNix)
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetByCodiceDitta(CodiceAnagraficaDittaZalveNix);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        Collection.Add(GetDB(db));
                }
                return Collection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceDitta");
                return null;
            }
        }



        /// <summary>
        /// Limited to the framework's current company. Returns an empty collection when nothing
        /// matches and null on error.
        /// </summary>
        public static ClsASLottiTestata_Collection GetbyCodDescrittivo(string CodDescrittivo)
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetbyCodDescrittivo(ClsFramework.CodiceDitta, CodDescrittivo);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        Collection.Add(GetDB(db));
                }
                return Collection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetbyCodDescrittivo");
                return null;
            }
        }

        /// <summary>
        /// Returns the 1900 date when the lookup fails, so callers should not read it as a real
        /// modification time.
        /// </summary>
        public DateTime GetDataUltimaModifica(string CodiceDescrittivo)
        {
            try
            {
                return Model.DB.AS_Lotti_Testata.ControlloDataUltimaModifica(CodiceDescrittivo);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDataUltimaModifica");
                return DateTime.Parse("01/01/1900");
            }
        }

        /// <summary>
        /// True when the data layer returns at least one lot for the given company and state; false
        /// when none is returned or the query throws.
        /// </summary>
        public static bool EsistenzaByCodiceDittaBusinessStato(object par_CodiceDitta, object Stato)
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetByCodiceDittaBusiness(par_CodiceDitta, Stato);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null && dbCollection.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EsistenzaByCodiceDittaBusinessStato");
                return false;
            }
        }

        /// <summary>
        /// collOut is replaced before the query, so on error the caller receives an empty
        /// collection and the message in Error. Only lots in state "C" of the current company are
        /// returned.
        /// </summary>
        public static bool GetAllLottiChiusi(ref ClsASLottiTestata_Collection collOut, ref string Error)
        {
            collOut = new ClsASLottiTestata_Collection();
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetAllCollection(ClsFramework.CodiceDitta, "C");
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        collOut.Add(GetDB(db));
                }
                return true;
            }
            catch (Exception ex)
            {
                Error = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Same pattern as above, for the lots the data layer returns as signed or archived for the
        /// current company.
        /// </summary>
        public static bool GetAllLottiFirmati(ref ClsASLottiTestata_Collection collOut, ref string Error)
        {
            collOut = new ClsASLottiTestata_Collection();
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetAllFirmatiOrArchiviati(ClsFramework.CodiceDitta);
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        collOut.Add(GetDB(db));
                }
                return true;
            }
            catch (Exception ex)
            {
                Error = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// FiltroIn is passed unchanged to the data layer, together with the current company code.
        /// </summary>
        public static ClsASLottiTestata_Collection GetbyFiltroCodLotti(string FiltroIn)
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetbyFiltroCodLotti(ClsFramework.CodiceDitta, FiltroIn);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        Collection.Add(GetDB(db));
                }
                return Collection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetbyFiltroCodLotti");
                return null;
            }
        }

        /// <summary>
        /// All lots of the current company. Returns an empty collection when there are none and
        /// null on error.
        /// </summary>
        public static ClsASLottiTestata_Collection GetAllCollection()
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetAllCollection(ClsFramework.CodiceDitta);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        Collection.Add(GetDB(db));
                }
                return Collection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// ValidaAperturaLotto uses this to find a lot that clashes on type and class for the
        /// current company.
        /// </summary>
        public static ClsASLottiTestata GetByTipoDocumentoClasseRagg(int TipoDocumento, string ClasseRaggruppamento)
        {
            try
            {
                Model.DB.AS_Lotti_Testata db = Model.DB.AS_Lotti_Testata.GetByTipoDocumentoClasseRagg(ClsFramework.CodiceDitta, TipoDocumento, ClasseRaggruppamento);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByTipoDocumentoClasseRagg");
                return null;
            }
        }

        /// <summary>
        /// Looks up a neighbouring lot for the same company, TipoDocumento and
        /// ClasseRaggruppamento, relative to this lot's Codice. The two flags decide whether each
        /// break value narrows the search. GetSuccessivo works the same way in the other direction.
        /// Both return null when there is no neighbour or on error, and the closing checks treat
        /// null as no neighbour.
        /// </summary>
        public ClsASLottiTestata GetPrecedente(bool AddValoreRottura1, object parValoreCampoRottura, bool AddValoreRottura2, object parValoreCampoRottura2)
        {
            try
            {
                Model.DB.AS_Lotti_Testata db = Model.DB.AS_Lotti_Testata.GetPrecedente(ClsFramework.CodiceDitta, TipoDocumento, ClasseRaggruppamento, Codice, AddValoreRottura1, parValoreCampoRottura, AddValoreRottura2, parValoreCampoRottura2);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPrecedente");
                return null;
            }
        }

        public ClsASLottiTestata GetSuccessivo(bool AddValoreRottura1, object parValoreCampoRottura, bool AddValoreRottura2, object parValoreCampoRottura2)
        {
            try
            {
                Model.DB.AS_Lotti_Testata db = Model.DB.AS_Lotti_Testata.GetSuccessivo(ClsFramework.CodiceDitta, TipoDocumento, ClasseRaggruppamento, Codice, AddValoreRottura1, parValoreCampoRottura, AddValoreRottura2, parValoreCampoRottura2);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetSuccessivo");
                return null;
            }
        }

        #region " Impronta Informatica "

        /// <summary>
        /// Unlike most helpers here, this pass-through and the two like it below have no error
        /// handling, so exceptions reach the caller. The answer arrives in the ref flag.
        /// </summary>
        public static bool ControlloLottiFirmatiPerGenerazZalveNixormatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, ref bool bTuttiLottiFirmati)
        {
            return Model.DB.AS_Lotti_Testata.ControlloLottiFirmatiPerGenerazZalveNixormatica(annoFiscale, codiceDitta, codAnagrafeDittaImprInf, ref bTuttiLottiFirmati);
        }

        public static bool VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(int annoFiscale, string codiceDitta, ref bool bLottiSenzaAnagraficaDittaEsistenti)
        {
            return Model.DB.AS_Lotti_Testata.VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(annoFiscale, codiceDitta, ref bLottiSenzaAnagraficaDittaEsistenti);
        }
        
        /// <summary>
        /// Lots selected by tax year, company and company-record key; empty collection when none
        /// and null on error.
        /// </summary>
        public static ClsASLottiTestata_Collection GetListaLottiPerGenerazZalveNixormatica(int annoFiscale, string CodiceDitta, string codAnagrafeDittaImprInf)
        {
            try
            {
                Model.DB.AS_Lotti_Testata_Collection dbCollection = Model.DB.AS_Lotti_Testata.GetListaLottiPerGenerazZalveNixormatica(annoFiscale, CodiceDitta, codAnagrafeDittaImprInf);
                ClsASLottiTestata_Collection Collection = new ClsASLottiTestata_Collection();
                if (dbCollection != null)
                {
                    foreach (Model.DB.AS_Lotti_Testata db in dbCollection)
                        Collection.Add(GetDB(db));
                }
                return Collection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaLottiPerGenerazZalveNixormatica");
                return null;
            }
        }

        public static List<int> GetCategorieLottiDiUnaTipologiaZalveNixormatica(int annoImpostaZalveNix, string codiceDitta, string codiceAnagraficaDittaZalveNix, int tipoDocZalveNix)
        {
            return Model.DB.AS_Lotti_Testata.GetCategorieLottiDiUnaTipologiaZalveNixormatica(annoImpostaZalveNix, codiceDitta, codiceAnagraficaDittaZalveNix, tipoDocZalveNix);
        }

        #endregion

        #region " Export Documenti "

        /// <summary>
        /// When the data layer reports a problem, Errore is replaced with a standard message for
        /// this lot: the unsigned-files message first, then the expiry message. When both flags are
        /// set, the expiry message is the one kept. An exception puts its text in Errore and
        /// returns false.
        /// </summary>
        public static bool chekFileNonFirmatiLotti(int codLotto, ref string Errore)
        {
            try
            {
                bool nonfirmati = false, checkScadenza = false;
                if (!Lanveren.Model.DB.AS_Lotti_Testata.CheckFileNonFirmatiLotti(codLotto, ref Errore, out nonfirmati, out checkScadenza))
                {
                    if (nonfirmati)
                        Errore = clsErrori.GetErrorDescription(enumErrore.E_182, new string[1] { codLotto.ToString() });

                    if (checkScadenza)
                        Errore = clsErrori.GetErrorDescription(enumErrore.E_2941, new string[1] { codLotto.ToString() });

                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
            }

            return false;
        }

        #endregion

        #region " Controllo Coerenza Notifiche SDI "

        /// <summary>
        /// Adds one line per row returned by ControlloNotificheNonCollegate, naming the invoice's
        /// original file, the category and the notification's record key. Returns true with errore
        /// still null when no rows come back. An exception is logged and returns false, with errore
        /// possibly partly filled.
        /// </summary>
        public bool VerificaCoerenzaNotifiche(int codiceLotto, out string errore)
        {
            errore = null;
            bool ret = true;
            try
            {
                DataTable dt = Model.DB.AS_Lotti_Testata.ControlloNotificheNonCollegate(codiceLotto);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    errore += $"La fattura {Convert.ToString(dt.Rows[i]["NomeFileOriginale"])} ha delle notifiche che non sono correttamente valorizzate. La categoria da esaminare è la {Convert.ToInt32(dt.Rows[i]["CodiceCategoria"])} con id record notifica: {Convert.ToInt32(dt.Rows[i]["ChiaveRecordCategoria"])}." + Environment.NewLine;
                    ret = false;
                    
                }
                return ret;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VerificaCoerenzaNotifiche");

            }

            return false;
        }

        #endregion

        #endregion

        #endregion
    }

}

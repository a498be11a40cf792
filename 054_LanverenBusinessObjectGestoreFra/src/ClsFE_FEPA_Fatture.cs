/*
 * Holds the fields of one invoice record as nullable values, with no logic beyond conversions.
 * Each of the eleven Nullable fields has an NN_ counterpart that always returns a value,
 * substituting a fixed fallback where the conversion cannot give one. The three dates also have a
 * _Str property that reads and writes the same backing field as text through TnetConvert, so
 * setting either form changes both.
 */
using System;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsFE_FEPA_Fatture : Cls_Base
    {
        #region "parametri"

        /// <summary>
        /// Strings stay null when unset and every value-type field is Nullable, so an absent value
        /// is kept distinct from 0 or a real date until an NN_ property reads it.
        /// </summary>
        private string _ie_nome_fattura;
        private string _dittabf;
        private string _ie_id_sdi;
        private string _ie_codfisc;
        private string _ie_piva;
        private string _ie_ragSoc;
        private string _ie_nome;
        private string _ie_cognome;
        private Nullable<int> _ie_contoBus;
        private string _ie_tipoDoc;
        private string _ie_tipoDocBus;
        /// <summary>
        /// ie_numDoc is text while ie_numDocBus is an int; the class keeps them as independent
        /// fields and never derives one from the other. The same holds for ie_numPar and
        /// ie_numParBus, and for ie_tipoDoc and ie_tipoDocBus.
        /// </summary>
        private string _ie_numDoc;
        private Nullable<int> _ie_numDocBus;
        private string _ie_serieBus;
        private Nullable<DateTime> _ie_dataDoc;
        private string _ie_numPar;
        private Nullable<int> _ie_numParBus;
        private string _ie_serieParBus;
        private Nullable<DateTime> _ie_dataPar;
        private Nullable<decimal> _ie_totale;
        private Nullable<DateTime> _ie_dataScarico;
        private string _ie_stato;
        private string _ie_accettatoDaSdi;
        private string _ie_file_name;
        private string _ie_versTracciato;
        private string _ie_motivo_rif;
        private string _ie_note;
        private string _ie_notificaInviata;
        private string _ie_msgIdComm;
        private string _ie_uMsgIdPec;
        private string _ie_legataMano;
        private string _ie_noteManuali;
        private string _ie_lotto_numFatt;
        private Nullable<Int16> _ie_lotto_annoFatt;
        private Nullable<Int16> _ie_lotto_posizFatt;
        private string _ie_id_provider;
        private string _ie_id_doc_provider;
        private Nullable<int> _ie_anno_protocollo;
        private Nullable<int> _ie_progr_protocollo;
        private string _ie_nome_lotto_rif;

        #endregion

        #region "proprietà"

        public string ie_nome_fattura
        {
            get { return _ie_nome_fattura; }
            set { _ie_nome_fattura = value; }
        }
        public string dittabf
        {
            get { return _dittabf; }
            set { _dittabf = value; }
        }
        public string ie_id_sdi
        {
            get { return _ie_id_sdi; }
            set { _ie_id_sdi = value; }
        }
        public string ie_codfisc
        {
            get { return _ie_codfisc; }
            set { _ie_codfisc = value; }
        }
        public string ie_piva
        {
            get { return _ie_piva; }
            set { _ie_piva = value; }
        }
        public string ie_ragSoc
        {
            get { return _ie_ragSoc; }
            set { _ie_ragSoc = value; }
        }
        public string ie_nome
        {
            get { return _ie_nome; }
            set { _ie_nome = value; }
        }
        public string ie_cognome
        {
            get { return _ie_cognome; }
            set { _ie_cognome = value; }
        }
        public Nullable<int> ie_contoBus
        {
            get { return _ie_contoBus; }
            set { _ie_contoBus = value; }
        }
        public string ie_tipoDoc
        {
            get { return _ie_tipoDoc; }
            set { _ie_tipoDoc = value; }
        }
        public string ie_tipoDocBus
        {
            get { return _ie_tipoDocBus; }
            set { _ie_tipoDocBus = value; }
        }
        public string ie_numDoc
        {
            get { return _ie_numDoc; }
            set { _ie_numDoc = value; }
        }
        public Nullable<int> ie_numDocBus
        {
            get { return _ie_numDocBus; }
            set { _ie_numDocBus = value; }
        }
        public string ie_serieBus
        {
            get { return _ie_serieBus; }
            set { _ie_serieBus = value; }
        }
        public Nullable<DateTime> ie_dataDoc
        {
            get { return _ie_dataDoc; }
            set { _ie_dataDoc = value; }
        }
        /// <summary>
        /// Text view of ie_dataDoc over the same backing field: the getter formats it with
        /// TnetConvert.ToDataString, and the setter replaces ie_dataDoc with whatever
        /// TnetConvert.ToDatetimeOrNull returns for the text.
        /// </summary>
        public string ie_dataDoc_Str
        {
            get { return TnetConvert.ToDataString(_ie_dataDoc); }
            set { _ie_dataDoc = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string ie_numPar
        {
            get { return _ie_numPar; }
            set { _ie_numPar = value; }
        }
        public Nullable<int> ie_numParBus
        {
            get { return _ie_numParBus; }
            set { _ie_numParBus = value; }
        }
        public string ie_serieParBus
        {
            get { return _ie_serieParBus; }
            set { _ie_serieParBus = value; }
        }
        public Nullable<DateTime> ie_dataPar
        {
            get { return _ie_dataPar; }
            set { _ie_dataPar = value; }
        }
        /// <summary>
        /// Same pattern as ie_dataDoc_Str, over ie_dataPar.
        /// </summary>
        public string ie_dataPar_Str
        {
            get { return TnetConvert.ToDataString(_ie_dataPar); }
            set { _ie_dataPar = TnetConvert.ToDatetimeOrNull(value); }
        }
        public Nullable<decimal> ie_totale
        {
            get { return _ie_totale; }
            set { _ie_totale = value; }
        }
        public Nullable<DateTime> ie_dataScarico
        {
            get { return _ie_dataScarico; }
            set { _ie_dataScarico = value; }
        }
        /// <summary>
        /// Same pattern as ie_dataDoc_Str, over ie_dataScarico.
        /// </summary>
        public string ie_dataScarico_Str
        {
            get { return TnetConvert.ToDataString(_ie_dataScarico); }
            set { _ie_dataScarico = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string ie_stato
        {
            get { return _ie_stato; }
            set { _ie_stato = value; }
        }
        public string ie_accettatoDaSdi
        {
            get { return _ie_accettatoDaSdi; }
            set { _ie_accettatoDaSdi = value; }
        }
        public string ie_file_name
        {
            get { return _ie_file_name; }
            set { _ie_file_name = value; }
        }
        public string ie_versTracciato
        {
            get { return _ie_versTracciato; }
            set { _ie_versTracciato = value; }
        }
        public string ie_motivo_rif
        {
            get { return _ie_motivo_rif; }
            set { _ie_motivo_rif = value; }
        }
        public string ie_note
        {
            get { return _ie_note; }
            set { _ie_note = value; }
        }
        public string ie_notificaInviata
        {
            get { return _ie_notificaInviata; }
            set { _ie_notificaInviata = value; }
        }
        public string ie_msgIdComm
        {
            get { return _ie_msgIdComm; }
            set { _ie_msgIdComm = value; }
        }
        public string ie_uMsgIdPec
        {
            get { return _ie_uMsgIdPec; }
            set { _ie_uMsgIdPec = value; }
        }
        public string ie_legataMano
        {
            get { return _ie_legataMano; }
            set { _ie_legataMano = value; }
        }
        public string ie_noteManuali
        {
            get { return _ie_noteManuali; }
            set { _ie_noteManuali = value; }
        }
        public string ie_lotto_numFatt
        {
            get { return _ie_lotto_numFatt; }
            set { _ie_lotto_numFatt = value; }
        }
        public Nullable<Int16> ie_lotto_annoFatt
        {
            get { return _ie_lotto_annoFatt; }
            set { _ie_lotto_annoFatt = value; }
        }
        public Nullable<Int16> ie_lotto_posizFatt
        {
            get { return _ie_lotto_posizFatt; }
            set { _ie_lotto_posizFatt = value; }
        }
        public string ie_id_provider
        {
            get { return _ie_id_provider; }
            set { _ie_id_provider = value; }
        }
        public string ie_id_doc_provider
        {
            get { return _ie_id_doc_provider; }
            set { _ie_id_doc_provider = value; }
        }
        public Nullable<int> ie_anno_protocollo
        {
            get { return _ie_anno_protocollo; }
            set { _ie_anno_protocollo = value; }
        }
        public Nullable<int> ie_progr_protocollo
        {
            get { return _ie_progr_protocollo; }
            set { _ie_progr_protocollo = value; }
        }
        public string ie_nome_lotto_rif
        {
            get { return _ie_nome_lotto_rif; }
            set { _ie_nome_lotto_rif = value; }
        }

        /// <summary>
        /// Convert.ToInt32 receives the Nullable boxed as object, so a null value yields 0 without
        /// an exception; the catch returns the same 0 for any other failure.
        /// </summary>
        public int NN_ie_contoBus
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ie_contoBus);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public int NN_ie_numDocBus
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ie_numDocBus);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Convert.ToDateTime on a boxed null returns DateTime.MinValue (year 1), not 1900-01-01;
        /// the 1900-01-01 value is returned only if the conversion throws.
        /// </summary>
        public DateTime NN_ie_dataDoc
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataDoc);
                }
                catch
                {
                    return new DateTime(1900, 01, 01);
                }
            }
        }
        public int NN_ie_numParBus
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ie_numParBus);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same conversion as NN_ie_dataDoc: null gives DateTime.MinValue, and 1900-01-01 only on
        /// an exception.
        /// </summary>
        public DateTime NN_ie_dataPar
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataPar);
                }
                catch
                {
                    return new DateTime(1900, 01, 01);
                }
            }
        }
        /// <summary>
        /// A null total gives 0, because Convert.ToDecimal maps a boxed null to zero.
        /// </summary>
        public decimal NN_ie_totale
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_ie_totale);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same conversion as NN_ie_dataDoc, applied to the download date.
        /// </summary>
        public DateTime NN_ie_dataScarico
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataScarico);
                }
                catch
                {
                    return new DateTime(1900, 01, 01);
                }
            }
        }
        /// <summary>
        /// Int16 counterpart of the same pattern: a null value yields 0 through Convert.ToInt16.
        /// </summary>
        public Int16 NN_ie_lotto_annoFatt
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_ie_lotto_annoFatt);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public Int16 NN_ie_lotto_posizFatt
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_ie_lotto_posizFatt);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// A null protocol year or number reads as 0 here and in NN_ie_progr_protocollo.
        /// </summary>
        public int NN_ie_anno_protocollo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ie_anno_protocollo);
                }
                catch
                {
                    return 0;
                }
            }
        }
        public int NN_ie_progr_protocollo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_ie_progr_protocollo);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Caller-managed flag; no method in this class changes it, so it stays false unless a
        /// caller sets it.
        /// </summary>
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region "costruttori"
        /// <summary>
        /// Both constructors only forward to Cls_Base, the second passing senderPerGestore
        /// unchanged; no field is initialised, so every property starts null or false.
        /// </summary>
        public ClsFE_FEPA_Fatture()
            : base()
        {
        }
        public ClsFE_FEPA_Fatture(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region "metodi"

        private Model.DB.FE_FEPA_Fatture ValorizzaRecord()
        {
            Model.DB.FE_FEPA_Fatture objDb = new Model.DB.FE_FEPA_Fatture();

            return objDb;
        }

        private static ClsFE_FEPA_Fatture ValorizzaClasseByDB(ClsFE_FEPA_Fatture objDb)
        {
            ClsFE_FEPA_Fatture objBF = new ClsFE_FEPA_Fatture();
            return objBF;
        }

        #endregion
    }
}

/*
 * Holds one testoff row as a plain object and copies all 90 columns in both directions between
 * that object and the Lanveren.Model.DB.testoff record. The static lookups GetByPk and
 * GetAllCollection call the matching testoff methods and pass each record they get back through
 * ValorizzaClasseByDB, which builds a new ClsTestOff. In both lookups, exceptions are handed to
 * ClsException.GestException and the caller gets null. CRM_Offerte_Lead reads a single td_codlead
 * for a six-part key. It resolves a business code from ClsFramework, then calls a seven-argument
 * testoff.GetByPk, and it reports failure through a bool, an out value and a message instead of
 * null. ClsTestOff_Collection is a List of these objects with one extra int for paging.
 */
using System;
using System.Collections.Generic; 
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;




namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Derives from Cls_Base and has two constructors: one with no arguments and one that forwards
    /// a sender object to the base. Every column is a private field behind a public property. Each
    /// column exists in four places: the field, the property, ValorizzaRecord and
    /// ValorizzaClasseByDB. Adding a column therefore means editing all four, or its value is
    /// dropped in whichever direction was missed.
    /// </summary>
    public class ClsTestOff : Cls_Base
    {
        /// <summary>
        /// A static field, so a single value is shared by every instance of the class and by every
        /// thread that touches it. Assigning it from one place affects all readers.
        /// </summary>
        public static object senderStatico;

        #region Proprietà e attributi privati
        /// <summary>
        /// Holds the class name as a literal string. It has to be kept in step with the type name
        /// by hand, because renaming the class does not change it.
        /// </summary>
        private const string NomeClasse = "ClsTestOff";
        
        /// <summary>
        /// The first of the six fields that make up the key: codditt, td_tipork, td_anno, td_serie,
        /// td_numord and td_vers. The static GetByPk and CRM_Offerte_Lead both take these six
        /// values, in this order, as their lookup arguments.
        /// </summary>
        private String _codditt;
               
        /// <summary>
        /// CRM_Offerte_Lead reads this column from the database record, not from this field. It
        /// returns the value through its out parameter only when the column is non-null.
        /// </summary>
        private Nullable<int> _td_codlead;
               
        private String _td_tipork;
               
        /// <summary>
        /// Declared as a nullable Int16, whereas GetByPk and CRM_Offerte_Lead take the matching key
        /// part as an Int32. A value read back here therefore always fits the lookup parameters,
        /// but not every Int32 passed as a key could be stored here.
        /// </summary>
        private Nullable<Int16> _td_anno;
               
        private String _td_serie;
               
        /// <summary>
        /// Nullable int, the same width as the Int32 key parameter of the lookups. The same is true
        /// of _td_vers below.
        /// </summary>
        private Nullable<int> _td_numord;
               
        private Nullable<int> _td_vers;
               
        private Nullable<int> _td_codoppo;
               
        /// <summary>
        /// Backing field shared by td_datord and td_datord_Str. Writing through either property
        /// changes what both of them return.
        /// </summary>
        private Nullable<DateTime> _td_datord;
               
        private String _td_riferim;
               
        private String _td_ca;
               
        private String _td_oggetto;
               
        private Nullable<int> _td_opinc;
               
        private Nullable<Int16> _td_tipobf;
               
        /// <summary>
        /// Backing field shared by td_datcons and td_datcons_Str, so the nullable and the string
        /// form always describe the same stored value.
        /// </summary>
        private Nullable<DateTime> _td_datcons;
               
        private Nullable<Int16> _td_consggconf;
               
        private String _td_desconsx;
               
        private Nullable<Int16> _td_codpaga;
               
        private String _td_despagax;
               
        private Nullable<Int16> _td_validgg;
               
        private String _td_modfatt;
               
        private String _td_modresa;
               
        private String _td_modsped;
               
        private String _td_modinst;
               
        private String _td_modalt1;
               
        private String _td_modalt2;
               
        private Nullable<Int16> _td_codagen;
               
        private Nullable<Int16> _td_listino;
               
        /// <summary>
        /// The decimal fields are stored exactly as they are assigned. This class never rounds them
        /// and never computes them from other fields, including any total-like columns such as
        /// _td_totdoc.
        /// </summary>
        private Nullable<decimal> _td_scont1;
               
        private Nullable<decimal> _td_scont2;
               
        private Nullable<decimal> _td_scopag;
               
        private Nullable<decimal> _td_bolli;
               
        private Nullable<decimal> _td_speinc;
               
        private Nullable<decimal> _td_speacc;
               
        private Nullable<decimal> _td_speaccv;
               
        private Nullable<Int16> _td_valuta;
               
        private Nullable<decimal> _td_cambio;
               
        private String _td_scorpo;
               
        private String _td_note;
               
        private String _td_flevas;
               
        private String _td_flstam;
               
        private String _td_confermato;
               
        private String _td_rilasciato;
               
        private String _td_opevas;
               
        /// <summary>
        /// Backing field shared by td_datevas and td_datevas_Str.
        /// </summary>
        private Nullable<DateTime> _td_datevas;
               
        /// <summary>
        /// Backing field shared by td_datconf and td_datconf_Str.
        /// </summary>
        private Nullable<DateTime> _td_datconf;
               
        private String _td_oprila;
               
        /// <summary>
        /// Backing field shared by td_datrila and td_datrila_Str.
        /// </summary>
        private Nullable<DateTime> _td_datrila;
               
        private String _td_porto;
               
        private Nullable<int> _td_conto;
               
        private Nullable<int> _td_coddest;
               
        private Nullable<int> _td_coddest2;
               
        private Nullable<Int16> _td_codese;
               
        private Nullable<Int16> _td_codagen2;
               
        private String _td_flspinc;
               
        private String _td_flboll;
               
        private Nullable<decimal> _td_abbuono;
               
        private Nullable<decimal> _td_totomag;
               
        private Nullable<decimal> _td_totdoc;
               
        private Nullable<decimal> _td_totdocv;
               
        private Nullable<decimal> _td_totmerce;
               
        private Nullable<decimal> _td_totmercev;
               
        private Nullable<decimal> _td_totlordo;
               
        private Nullable<decimal> _td_totlordov;
               
        private Nullable<int> _td_abi;
               
        private Nullable<int> _td_cab;
               
        private String _td_banc1;
               
        private String _td_banc2;
               
        /// <summary>
        /// Backing field shared by td_ultagg and td_ultagg_Str. Both mapping methods copy it like
        /// any other column, so this class does not refresh it automatically.
        /// </summary>
        private Nullable<DateTime> _td_ultagg;
               
        private Nullable<decimal> _td_bolliv;
               
        private Nullable<decimal> _td_speincv;
               
        private Nullable<decimal> _td_abbuonov;
               
        private Nullable<decimal> _td_totomagv;
               
        private Nullable<int> _td_ccambiati;
               
        private Nullable<decimal> _td_speimb;
               
        private Nullable<decimal> _td_speimbv;
               
        private String _td_opnome;
               
        private String _td_codcfam;
               
        private String _td_pathfile1;
               
        private String _td_pathfile2;
               
        private String _td_pathfilefin;
               
        private Nullable<int> _td_codcrac;
               
        private String _td_abband;
               
        private String _td_annull;
               
        private String _td_chiuso;
               
        private Nullable<int> _td_codchia;
               
        private String _td_clidatrasf;
               
        private Nullable<int> _td_codattp;
               
        private Nullable<int> _td_contfatt;
               
        /// <summary>
        /// The last of the 90 column fields. Both mapping methods assign the fields in this same
        /// declaration order, which makes it easy to check by eye that no column was skipped.
        /// </summary>
        private String _td_opnomeinc;
        #endregion

        #region __________________  Costruttori __________________
        /// <summary>
        /// Runs only the base class's parameterless constructor and passes no sender.
        /// ValorizzaClasseByDB builds its results with this constructor.
        /// </summary>
        public ClsTestOff()
        {}


        /// <summary>
        /// Costruttore per la gestione da SET UP PER GESTORE
        /// </summary>
        /// <param name="senderPerGestore"></param>
        public ClsTestOff(Object senderPerGestore) : base(senderPerGestore) {}


        #endregion

        #region __________________  Setter / Getter __________________
        /// <summary>
        /// Like every property in this region except those ending in _Str, it is a plain
        /// pass-through. There is no validation and no change notification, so null, empty or
        /// out-of-range values are stored exactly as given.
        /// </summary>
        public String codditt
        {
            get	
            {
                return _codditt;
            }
            set
            {
                _codditt = value;
            }
        }

        /// <summary>
        /// Nullable, so a row without a value keeps null after the round trip through
        /// ValorizzaClasseByDB. Nothing converts it to a default such as 0.
        /// </summary>
        public Nullable<int> td_codlead
        {
            get	
            {
                return _td_codlead;
            }
            set
            {
                _td_codlead = value;
            }
        }

        /// <summary>
        /// Key part passed as the second argument to testoff.GetByPk. The property itself does not
        /// trim the string or check its length.
        /// </summary>
        public String td_tipork
        {
            get	
            {
                return _td_tipork;
            }
            set
            {
                _td_tipork = value;
            }
        }

        /// <summary>
        /// Accepts any Int16 or null. ValorizzaRecord copies the value into the record without
        /// range checks.
        /// </summary>
        public Nullable<Int16> td_anno
        {
            get	
            {
                return _td_anno;
            }
            set
            {
                _td_anno = value;
            }
        }

        /// <summary>
        /// Key part passed as the fourth argument to the lookups. An empty string and null are kept
        /// as distinct values here.
        /// </summary>
        public String td_serie
        {
            get	
            {
                return _td_serie;
            }
            set
            {
                _td_serie = value;
            }
        }

        /// <summary>
        /// Key part passed as the fifth argument to the lookups.
        /// </summary>
        public Nullable<int> td_numord
        {
            get	
            {
                return _td_numord;
            }
            set
            {
                _td_numord = value;
            }
        }

        /// <summary>
        /// Key part passed as the sixth and last argument to the lookups.
        /// </summary>
        public Nullable<int> td_vers
        {
            get	
            {
                return _td_vers;
            }
            set
            {
                _td_vers = value;
            }
        }

        public Nullable<int> td_codoppo
        {
            get	
            {
                return _td_codoppo;
            }
            set
            {
                _td_codoppo = value;
            }
        }

        /// <summary>
        /// Nullable date. Reading or writing it bypasses TnetConvert, so no formatting or parsing
        /// takes place.
        /// </summary>
        public Nullable<DateTime> td_datord
        {
            get	
            {
                return _td_datord;
            }
            set
            {
                _td_datord = value;
            }
        }
        
        /// <summary>
        /// String view of the same field as td_datord. The getter formats the value with
        /// TnetConvert.ToDataString and the setter parses the input with
        /// TnetConvert.ToDatetimeOrNull. The format used, and what happens with null or unparsable
        /// input, are decided by TnetConvert, not here.
        /// </summary>
        public string td_datord_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_datord);
            }
            set
            {
                _td_datord = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public String td_riferim
        {
            get	
            {
                return _td_riferim;
            }
            set
            {
                _td_riferim = value;
            }
        }

        public String td_ca
        {
            get	
            {
                return _td_ca;
            }
            set
            {
                _td_ca = value;
            }
        }

        public String td_oggetto
        {
            get	
            {
                return _td_oggetto;
            }
            set
            {
                _td_oggetto = value;
            }
        }

        public Nullable<int> td_opinc
        {
            get	
            {
                return _td_opinc;
            }
            set
            {
                _td_opinc = value;
            }
        }

        public Nullable<Int16> td_tipobf
        {
            get	
            {
                return _td_tipobf;
            }
            set
            {
                _td_tipobf = value;
            }
        }

        /// <summary>
        /// Nullable date whose string view is td_datcons_Str just below.
        /// </summary>
        public Nullable<DateTime> td_datcons
        {
            get	
            {
                return _td_datcons;
            }
            set
            {
                _td_datcons = value;
            }
        }
        
        /// <summary>
        /// String view of _td_datcons. It converts through TnetConvert in both directions, exactly
        /// as td_datord_Str does.
        /// </summary>
        public string td_datcons_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_datcons);
            }
            set
            {
                _td_datcons = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public Nullable<Int16> td_consggconf
        {
            get	
            {
                return _td_consggconf;
            }
            set
            {
                _td_consggconf = value;
            }
        }

        public String td_desconsx
        {
            get	
            {
                return _td_desconsx;
            }
            set
            {
                _td_desconsx = value;
            }
        }

        public Nullable<Int16> td_codpaga
        {
            get	
            {
                return _td_codpaga;
            }
            set
            {
                _td_codpaga = value;
            }
        }

        public String td_despagax
        {
            get	
            {
                return _td_despagax;
            }
            set
            {
                _td_despagax = value;
            }
        }

        public Nullable<Int16> td_validgg
        {
            get	
            {
                return _td_validgg;
            }
            set
            {
                _td_validgg = value;
            }
        }

        public String td_modfatt
        {
            get	
            {
                return _td_modfatt;
            }
            set
            {
                _td_modfatt = value;
            }
        }

        public String td_modresa
        {
            get	
            {
                return _td_modresa;
            }
            set
            {
                _td_modresa = value;
            }
        }

        public String td_modsped
        {
            get	
            {
                return _td_modsped;
            }
            set
            {
                _td_modsped = value;
            }
        }

        public String td_modinst
        {
            get	
            {
                return _td_modinst;
            }
            set
            {
                _td_modinst = value;
            }
        }

        public String td_modalt1
        {
            get	
            {
                return _td_modalt1;
            }
            set
            {
                _td_modalt1 = value;
            }
        }

        public String td_modalt2
        {
            get	
            {
                return _td_modalt2;
            }
            set
            {
                _td_modalt2 = value;
            }
        }

        public Nullable<Int16> td_codagen
        {
            get	
            {
                return _td_codagen;
            }
            set
            {
                _td_codagen = value;
            }
        }

        public Nullable<Int16> td_listino
        {
            get	
            {
                return _td_listino;
            }
            set
            {
                _td_listino = value;
            }
        }

        public Nullable<decimal> td_scont1
        {
            get	
            {
                return _td_scont1;
            }
            set
            {
                _td_scont1 = value;
            }
        }

        public Nullable<decimal> td_scont2
        {
            get	
            {
                return _td_scont2;
            }
            set
            {
                _td_scont2 = value;
            }
        }

        public Nullable<decimal> td_scopag
        {
            get	
            {
                return _td_scopag;
            }
            set
            {
                _td_scopag = value;
            }
        }

        public Nullable<decimal> td_bolli
        {
            get	
            {
                return _td_bolli;
            }
            set
            {
                _td_bolli = value;
            }
        }

        public Nullable<decimal> td_speinc
        {
            get	
            {
                return _td_speinc;
            }
            set
            {
                _td_speinc = value;
            }
        }

        public Nullable<decimal> td_speacc
        {
            get	
            {
                return _td_speacc;
            }
            set
            {
                _td_speacc = value;
            }
        }

        public Nullable<decimal> td_speaccv
        {
            get	
            {
                return _td_speaccv;
            }
            set
            {
                _td_speaccv = value;
            }
        }

        /// <summary>
        /// Stored as a nullable Int16 and passed to and from the record without conversion.
        /// </summary>
        public Nullable<Int16> td_valuta
        {
            get	
            {
                return _td_valuta;
            }
            set
            {
                _td_valuta = value;
            }
        }

        /// <summary>
        /// Nullable decimal, copied as-is in both mapping methods. No arithmetic in this class uses
        /// it.
        /// </summary>
        public Nullable<decimal> td_cambio
        {
            get	
            {
                return _td_cambio;
            }
            set
            {
                _td_cambio = value;
            }
        }

        public String td_scorpo
        {
            get	
            {
                return _td_scorpo;
            }
            set
            {
                _td_scorpo = value;
            }
        }

        public String td_note
        {
            get	
            {
                return _td_note;
            }
            set
            {
                _td_note = value;
            }
        }

        public String td_flevas
        {
            get	
            {
                return _td_flevas;
            }
            set
            {
                _td_flevas = value;
            }
        }

        public String td_flstam
        {
            get	
            {
                return _td_flstam;
            }
            set
            {
                _td_flstam = value;
            }
        }

        public String td_confermato
        {
            get	
            {
                return _td_confermato;
            }
            set
            {
                _td_confermato = value;
            }
        }

        public String td_rilasciato
        {
            get	
            {
                return _td_rilasciato;
            }
            set
            {
                _td_rilasciato = value;
            }
        }

        public String td_opevas
        {
            get	
            {
                return _td_opevas;
            }
            set
            {
                _td_opevas = value;
            }
        }

        /// <summary>
        /// Nullable date whose string view is td_datevas_Str.
        /// </summary>
        public Nullable<DateTime> td_datevas
        {
            get	
            {
                return _td_datevas;
            }
            set
            {
                _td_datevas = value;
            }
        }
        
        /// <summary>
        /// String view of _td_datevas, converted through TnetConvert like the other _Str
        /// properties.
        /// </summary>
        public string td_datevas_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_datevas);
            }
            set
            {
                _td_datevas = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public Nullable<DateTime> td_datconf
        {
            get	
            {
                return _td_datconf;
            }
            set
            {
                _td_datconf = value;
            }
        }
        
        /// <summary>
        /// String view of _td_datconf, converted through TnetConvert in both directions.
        /// </summary>
        public string td_datconf_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_datconf);
            }
            set
            {
                _td_datconf = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public String td_oprila
        {
            get	
            {
                return _td_oprila;
            }
            set
            {
                _td_oprila = value;
            }
        }

        public Nullable<DateTime> td_datrila
        {
            get	
            {
                return _td_datrila;
            }
            set
            {
                _td_datrila = value;
            }
        }
        
        /// <summary>
        /// String view of _td_datrila. Setting it overwrites the same field that td_datrila
        /// returns.
        /// </summary>
        public string td_datrila_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_datrila);
            }
            set
            {
                _td_datrila = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public String td_porto
        {
            get	
            {
                return _td_porto;
            }
            set
            {
                _td_porto = value;
            }
        }

        public Nullable<int> td_conto
        {
            get	
            {
                return _td_conto;
            }
            set
            {
                _td_conto = value;
            }
        }

        public Nullable<int> td_coddest
        {
            get	
            {
                return _td_coddest;
            }
            set
            {
                _td_coddest = value;
            }
        }

        public Nullable<int> td_coddest2
        {
            get	
            {
                return _td_coddest2;
            }
            set
            {
                _td_coddest2 = value;
            }
        }

        public Nullable<Int16> td_codese
        {
            get	
            {
                return _td_codese;
            }
            set
            {
                _td_codese = value;
            }
        }

        public Nullable<Int16> td_codagen2
        {
            get	
            {
                return _td_codagen2;
            }
            set
            {
                _td_codagen2 = value;
            }
        }

        public String td_flspinc
        {
            get	
            {
                return _td_flspinc;
            }
            set
            {
                _td_flspinc = value;
            }
        }

        public String td_flboll
        {
            get	
            {
                return _td_flboll;
            }
            set
            {
                _td_flboll = value;
            }
        }

        public Nullable<decimal> td_abbuono
        {
            get	
            {
                return _td_abbuono;
            }
            set
            {
                _td_abbuono = value;
            }
        }

        public Nullable<decimal> td_totomag
        {
            get	
            {
                return _td_totomag;
            }
            set
            {
                _td_totomag = value;
            }
        }

        public Nullable<decimal> td_totdoc
        {
            get	
            {
                return _td_totdoc;
            }
            set
            {
                _td_totdoc = value;
            }
        }

        public Nullable<decimal> td_totdocv
        {
            get	
            {
                return _td_totdocv;
            }
            set
            {
                _td_totdocv = value;
            }
        }

        public Nullable<decimal> td_totmerce
        {
            get	
            {
                return _td_totmerce;
            }
            set
            {
                _td_totmerce = value;
            }
        }

        public Nullable<decimal> td_totmercev
        {
            get	
            {
                return _td_totmercev;
            }
            set
            {
                _td_totmercev = value;
            }
        }

        public Nullable<decimal> td_totlordo
        {
            get	
            {
                return _td_totlordo;
            }
            set
            {
                _td_totlordo = value;
            }
        }

        public Nullable<decimal> td_totlordov
        {
            get	
            {
                return _td_totlordov;
            }
            set
            {
                _td_totlordov = value;
            }
        }

        public Nullable<int> td_abi
        {
            get	
            {
                return _td_abi;
            }
            set
            {
                _td_abi = value;
            }
        }

        public Nullable<int> td_cab
        {
            get	
            {
                return _td_cab;
            }
            set
            {
                _td_cab = value;
            }
        }

        public String td_banc1
        {
            get	
            {
                return _td_banc1;
            }
            set
            {
                _td_banc1 = value;
            }
        }

        public String td_banc2
        {
            get	
            {
                return _td_banc2;
            }
            set
            {
                _td_banc2 = value;
            }
        }

        public Nullable<DateTime> td_ultagg
        {
            get	
            {
                return _td_ultagg;
            }
            set
            {
                _td_ultagg = value;
            }
        }
        
        /// <summary>
        /// String view of _td_ultagg, converted through TnetConvert in both directions.
        /// </summary>
        public string td_ultagg_Str
        {
            get
            {
                return TnetConvert.ToDataString(_td_ultagg);
            }
            set
            {
                _td_ultagg = TnetConvert.ToDatetimeOrNull(value);
            }
        } 
        
        public Nullable<decimal> td_bolliv
        {
            get	
            {
                return _td_bolliv;
            }
            set
            {
                _td_bolliv = value;
            }
        }

        public Nullable<decimal> td_speincv
        {
            get	
            {
                return _td_speincv;
            }
            set
            {
                _td_speincv = value;
            }
        }

        public Nullable<decimal> td_abbuonov
        {
            get	
            {
                return _td_abbuonov;
            }
            set
            {
                _td_abbuonov = value;
            }
        }

        public Nullable<decimal> td_totomagv
        {
            get	
            {
                return _td_totomagv;
            }
            set
            {
                _td_totomagv = value;
            }
        }

        /// <summary>
        /// Nullable int copied directly in both directions. This class does not update it
        /// automatically.
        /// </summary>
        public Nullable<int> td_ccambiati
        {
            get	
            {
                return _td_ccambiati;
            }
            set
            {
                _td_ccambiati = value;
            }
        }

        public Nullable<decimal> td_speimb
        {
            get	
            {
                return _td_speimb;
            }
            set
            {
                _td_speimb = value;
            }
        }

        public Nullable<decimal> td_speimbv
        {
            get	
            {
                return _td_speimbv;
            }
            set
            {
                _td_speimbv = value;
            }
        }

        public String td_opnome
        {
            get	
            {
                return _td_opnome;
            }
            set
            {
                _td_opnome = value;
            }
        }

        public String td_codcfam
        {
            get	
            {
                return _td_codcfam;
            }
            set
            {
                _td_codcfam = value;
            }
        }

        public String td_pathfile1
        {
            get	
            {
                return _td_pathfile1;
            }
            set
            {
                _td_pathfile1 = value;
            }
        }

        public String td_pathfile2
        {
            get	
            {
                return _td_pathfile2;
            }
            set
            {
                _td_pathfile2 = value;
            }
        }

        public String td_pathfilefin
        {
            get	
            {
                return _td_pathfilefin;
            }
            set
            {
                _td_pathfilefin = value;
            }
        }

        public Nullable<int> td_codcrac
        {
            get	
            {
                return _td_codcrac;
            }
            set
            {
                _td_codcrac = value;
            }
        }

        public String td_abband
        {
            get	
            {
                return _td_abband;
            }
            set
            {
                _td_abband = value;
            }
        }

        public String td_annull
        {
            get	
            {
                return _td_annull;
            }
            set
            {
                _td_annull = value;
            }
        }

        public String td_chiuso
        {
            get	
            {
                return _td_chiuso;
            }
            set
            {
                _td_chiuso = value;
            }
        }

        public Nullable<int> td_codchia
        {
            get	
            {
                return _td_codchia;
            }
            set
            {
                _td_codchia = value;
            }
        }

        public String td_clidatrasf
        {
            get	
            {
                return _td_clidatrasf;
            }
            set
            {
                _td_clidatrasf = value;
            }
        }

        public Nullable<int> td_codattp
        {
            get	
            {
                return _td_codattp;
            }
            set
            {
                _td_codattp = value;
            }
        }

        public Nullable<int> td_contfatt
        {
            get	
            {
                return _td_contfatt;
            }
            set
            {
                _td_contfatt = value;
            }
        }

        /// <summary>
        /// The last column property, matching _td_opnomeinc. It is the final assignment in both
        /// mapping methods.
        /// </summary>
        public String td_opnomeinc
        {
            get	
            {
                return _td_opnomeinc;
            }
            set
            {
                _td_opnomeinc = value;
            }
        }        

        #endregion

        #region __________________   Metodi pubblici statici   __________________

        /// <summary>
        /// Restituisce il record testoff valorizzato con i dati della classe
        /// </summary>
        private testoff ValorizzaRecord()
		    {
			    // Builds a fresh testoff record from the current property values. The record is
			    // only created and filled here; nothing is saved, so what happens to it is up to
			    // the caller. This is an instance method, unlike the static ValorizzaClasseByDB
			    // that maps the other way.
			    testoff _ClsResult = new Lanveren.Model.DB.testoff();

			    // All 90 columns are copied one to one. Nullable values stay null, and strings are
			    // passed by reference, which is harmless because strings are immutable.
			    _ClsResult.codditt =  codditt;
			    _ClsResult.td_codlead =  td_codlead;
			    _ClsResult.td_tipork =  td_tipork;
			    _ClsResult.td_anno =  td_anno;
			    _ClsResult.td_serie =  td_serie;
			    _ClsResult.td_numord =  td_numord;
			    _ClsResult.td_vers =  td_vers;
			    _ClsResult.td_codoppo =  td_codoppo;
			    // Copies the DateTime value itself, not the td_datord_Str text. No TnetConvert
			    // formatting round trip happens when going to the record.
			    _ClsResult.td_datord =  td_datord;
			    _ClsResult.td_riferim =  td_riferim;
			    _ClsResult.td_ca =  td_ca;
			    _ClsResult.td_oggetto =  td_oggetto;
			    _ClsResult.td_opinc =  td_opinc;
			    _ClsResult.td_tipobf =  td_tipobf;
			    _ClsResult.td_datcons =  td_datcons;
			    _ClsResult.td_consggconf =  td_consggconf;
			    _ClsResult.td_desconsx =  td_desconsx;
			    _ClsResult.td_codpaga =  td_codpaga;
			    _ClsResult.td_despagax =  td_despagax;
			    _ClsResult.td_validgg =  td_validgg;
			    _ClsResult.td_modfatt =  td_modfatt;
			    _ClsResult.td_modresa =  td_modresa;
			    _ClsResult.td_modsped =  td_modsped;
			    _ClsResult.td_modinst =  td_modinst;
			    _ClsResult.td_modalt1 =  td_modalt1;
			    _ClsResult.td_modalt2 =  td_modalt2;
			    _ClsResult.td_codagen =  td_codagen;
			    _ClsResult.td_listino =  td_listino;
			    _ClsResult.td_scont1 =  td_scont1;
			    _ClsResult.td_scont2 =  td_scont2;
			    _ClsResult.td_scopag =  td_scopag;
			    _ClsResult.td_bolli =  td_bolli;
			    _ClsResult.td_speinc =  td_speinc;
			    _ClsResult.td_speacc =  td_speacc;
			    _ClsResult.td_speaccv =  td_speaccv;
			    _ClsResult.td_valuta =  td_valuta;
			    _ClsResult.td_cambio =  td_cambio;
			    _ClsResult.td_scorpo =  td_scorpo;
			    _ClsResult.td_note =  td_note;
			    _ClsResult.td_flevas =  td_flevas;
			    _ClsResult.td_flstam =  td_flstam;
			    _ClsResult.td_confermato =  td_confermato;
			    _ClsResult.td_rilasciato =  td_rilasciato;
			    _ClsResult.td_opevas =  td_opevas;
			    _ClsResult.td_datevas =  td_datevas;
			    _ClsResult.td_datconf =  td_datconf;
			    _ClsResult.td_oprila =  td_oprila;
			    _ClsResult.td_datrila =  td_datrila;
			    _ClsResult.td_porto =  td_porto;
			    _ClsResult.td_conto =  td_conto;
			    _ClsResult.td_coddest =  td_coddest;
			    _ClsResult.td_coddest2 =  td_coddest2;
			    _ClsResult.td_codese =  td_codese;
			    _ClsResult.td_codagen2 =  td_codagen2;
			    _ClsResult.td_flspinc =  td_flspinc;
			    _ClsResult.td_flboll =  td_flboll;
			    _ClsResult.td_abbuono =  td_abbuono;
			    _ClsResult.td_totomag =  td_totomag;
			    _ClsResult.td_totdoc =  td_totdoc;
			    _ClsResult.td_totdocv =  td_totdocv;
			    _ClsResult.td_totmerce =  td_totmerce;
			    _ClsResult.td_totmercev =  td_totmercev;
			    _ClsResult.td_totlordo =  td_totlordo;
			    _ClsResult.td_totlordov =  td_totlordov;
			    _ClsResult.td_abi =  td_abi;
			    _ClsResult.td_cab =  td_cab;
			    _ClsResult.td_banc1 =  td_banc1;
			    _ClsResult.td_banc2 =  td_banc2;
			    _ClsResult.td_ultagg =  td_ultagg;
			    _ClsResult.td_bolliv =  td_bolliv;
			    _ClsResult.td_speincv =  td_speincv;
			    _ClsResult.td_abbuonov =  td_abbuonov;
			    _ClsResult.td_totomagv =  td_totomagv;
			    _ClsResult.td_ccambiati =  td_ccambiati;
			    _ClsResult.td_speimb =  td_speimb;
			    _ClsResult.td_speimbv =  td_speimbv;
			    _ClsResult.td_opnome =  td_opnome;
			    _ClsResult.td_codcfam =  td_codcfam;
			    _ClsResult.td_pathfile1 =  td_pathfile1;
			    _ClsResult.td_pathfile2 =  td_pathfile2;
			    _ClsResult.td_pathfilefin =  td_pathfilefin;
			    _ClsResult.td_codcrac =  td_codcrac;
			    _ClsResult.td_abband =  td_abband;
			    _ClsResult.td_annull =  td_annull;
			    _ClsResult.td_chiuso =  td_chiuso;
			    _ClsResult.td_codchia =  td_codchia;
			    _ClsResult.td_clidatrasf =  td_clidatrasf;
			    _ClsResult.td_codattp =  td_codattp;
			    _ClsResult.td_contfatt =  td_contfatt;
			    _ClsResult.td_opnomeinc =  td_opnomeinc;

			    // Returns the new record. A second call creates another record and does not reuse
			    // this one.
			    return _ClsResult;
		    }
        
        /// <summary>
        /// Maps a database record into a new ClsTestOff. objDb must not be null, because its first
        /// property access would throw. The static GetByPk checks for null before calling this;
        /// GetAllCollection passes each item of the returned collection as it is.
        /// </summary>
        private static ClsTestOff ValorizzaClasseByDB(testoff objDb)
        {
            // Uses the parameterless constructor, so the resulting object carries no sender from
            // the caller.
            ClsTestOff _ClsResult = new ClsTestOff();

            // Each assignment goes through the public setter. The _Str properties need no separate
            // assignment because they share backing fields with the date properties set here.
            _ClsResult.codditt = objDb.codditt;
            _ClsResult.td_codlead = objDb.td_codlead;
            _ClsResult.td_tipork = objDb.td_tipork;
            _ClsResult.td_anno = objDb.td_anno;
            _ClsResult.td_serie = objDb.td_serie;
            _ClsResult.td_numord = objDb.td_numord;
            _ClsResult.td_vers = objDb.td_vers;
            _ClsResult.td_codoppo = objDb.td_codoppo;
            // Setting td_datord here also makes td_datord_Str return the formatted form of the
            // same value.
            _ClsResult.td_datord = objDb.td_datord;
            _ClsResult.td_riferim = objDb.td_riferim;
            _ClsResult.td_ca = objDb.td_ca;
            _ClsResult.td_oggetto = objDb.td_oggetto;
            _ClsResult.td_opinc = objDb.td_opinc;
            _ClsResult.td_tipobf = objDb.td_tipobf;
            _ClsResult.td_datcons = objDb.td_datcons;
            _ClsResult.td_consggconf = objDb.td_consggconf;
            _ClsResult.td_desconsx = objDb.td_desconsx;
            _ClsResult.td_codpaga = objDb.td_codpaga;
            _ClsResult.td_despagax = objDb.td_despagax;
            _ClsResult.td_validgg = objDb.td_validgg;
            _ClsResult.td_modfatt = objDb.td_modfatt;
            _ClsResult.td_modresa = objDb.td_modresa;
            _ClsResult.td_modsped = objDb.td_modsped;
            _ClsResult.td_modinst = objDb.td_modinst;
            _ClsResult.td_modalt1 = objDb.td_modalt1;
            _ClsResult.td_modalt2 = objDb.td_modalt2;
            _ClsResult.td_codagen = objDb.td_codagen;
            _ClsResult.td_listino = objDb.td_listino;
            _ClsResult.td_scont1 = objDb.td_scont1;
            _ClsResult.td_scont2 = objDb.td_scont2;
            _ClsResult.td_scopag = objDb.td_scopag;
            _ClsResult.td_bolli = objDb.td_bolli;
            _ClsResult.td_speinc = objDb.td_speinc;
            _ClsResult.td_speacc = objDb.td_speacc;
            _ClsResult.td_speaccv = objDb.td_speaccv;
            _ClsResult.td_valuta = objDb.td_valuta;
            _ClsResult.td_cambio = objDb.td_cambio;
            _ClsResult.td_scorpo = objDb.td_scorpo;
            _ClsResult.td_note = objDb.td_note;
            _ClsResult.td_flevas = objDb.td_flevas;
            _ClsResult.td_flstam = objDb.td_flstam;
            _ClsResult.td_confermato = objDb.td_confermato;
            _ClsResult.td_rilasciato = objDb.td_rilasciato;
            _ClsResult.td_opevas = objDb.td_opevas;
            _ClsResult.td_datevas = objDb.td_datevas;
            _ClsResult.td_datconf = objDb.td_datconf;
            _ClsResult.td_oprila = objDb.td_oprila;
            _ClsResult.td_datrila = objDb.td_datrila;
            _ClsResult.td_porto = objDb.td_porto;
            _ClsResult.td_conto = objDb.td_conto;
            _ClsResult.td_coddest = objDb.td_coddest;
            _ClsResult.td_coddest2 = objDb.td_coddest2;
            _ClsResult.td_codese = objDb.td_codese;
            _ClsResult.td_codagen2 = objDb.td_codagen2;
            _ClsResult.td_flspinc = objDb.td_flspinc;
            _ClsResult.td_flboll = objDb.td_flboll;
            _ClsResult.td_abbuono = objDb.td_abbuono;
            _ClsResult.td_totomag = objDb.td_totomag;
            _ClsResult.td_totdoc = objDb.td_totdoc;
            _ClsResult.td_totdocv = objDb.td_totdocv;
            _ClsResult.td_totmerce = objDb.td_totmerce;
            _ClsResult.td_totmercev = objDb.td_totmercev;
            _ClsResult.td_totlordo = objDb.td_totlordo;
            _ClsResult.td_totlordov = objDb.td_totlordov;
            _ClsResult.td_abi = objDb.td_abi;
            _ClsResult.td_cab = objDb.td_cab;
            _ClsResult.td_banc1 = objDb.td_banc1;
            _ClsResult.td_banc2 = objDb.td_banc2;
            _ClsResult.td_ultagg = objDb.td_ultagg;
            _ClsResult.td_bolliv = objDb.td_bolliv;
            _ClsResult.td_speincv = objDb.td_speincv;
            _ClsResult.td_abbuonov = objDb.td_abbuonov;
            _ClsResult.td_totomagv = objDb.td_totomagv;
            _ClsResult.td_ccambiati = objDb.td_ccambiati;
            _ClsResult.td_speimb = objDb.td_speimb;
            _ClsResult.td_speimbv = objDb.td_speimbv;
            _ClsResult.td_opnome = objDb.td_opnome;
            _ClsResult.td_codcfam = objDb.td_codcfam;
            _ClsResult.td_pathfile1 = objDb.td_pathfile1;
            _ClsResult.td_pathfile2 = objDb.td_pathfile2;
            _ClsResult.td_pathfilefin = objDb.td_pathfilefin;
            _ClsResult.td_codcrac = objDb.td_codcrac;
            _ClsResult.td_abband = objDb.td_abband;
            _ClsResult.td_annull = objDb.td_annull;
            _ClsResult.td_chiuso = objDb.td_chiuso;
            _ClsResult.td_codchia = objDb.td_codchia;
            _ClsResult.td_clidatrasf = objDb.td_clidatrasf;
            _ClsResult.td_codattp = objDb.td_codattp;
            _ClsResult.td_contfatt = objDb.td_contfatt;
            _ClsResult.td_opnomeinc = objDb.td_opnomeinc;
            
            // Returns a new object on every call. Two calls with the same record produce separate
            // instances that do not share changes.
            return _ClsResult;
        }




        /// <summary>
        /// Restituisce un ClsTestOff in funzione dei parametri
        /// </summary>
        /// <param name="par_codditt"> parametro di riccerca </param>
        /// <param name="par_td_tipork"> parametro di riccerca </param>
        /// <param name="par_td_anno"> parametro di riccerca </param>
        /// <param name="par_td_serie"> parametro di riccerca </param>
        /// <param name="par_td_numord"> parametro di riccerca </param>
        /// <param name="par_td_vers"> parametro di riccerca </param>
        /// <returns>Restituisce il ClsTestOff richiesto</returns>
        public static ClsTestOff GetByPk(String par_codditt, String par_td_tipork, Int32 par_td_anno, String par_td_serie, Int32 par_td_numord, Int32 par_td_vers)
        {
            // Any exception raised while fetching or mapping is caught below, so callers never see
            // an exception from this method. They receive null instead.
            try
            {
                // Calls the six-argument testoff.GetByPk. Unlike CRM_Offerte_Lead, it passes no
                // business code. For example, a key of ("01", "X", 2020, "A", 15, 1) is forwarded
                // unchanged.
                testoff _ClsTestOff_DB = Lanveren.Model.DB.testoff.GetByPk(par_codditt, par_td_tipork, par_td_anno, par_td_serie, par_td_numord, par_td_vers);

                // When no row matches, the result is null rather than an empty object. Callers
                // must null-check before reading properties.
                if (_ClsTestOff_DB != null)
                {
                    // Only this path produces a filled object: the record goes through
                    // ValorizzaClasseByDB, which copies all 90 columns.
                    return ValorizzaClasseByDB(_ClsTestOff_DB);
                }
                // A null here means the key was not found. The catch below also returns null, so a
                // caller cannot tell "not found" from "failed" by the return value alone.
                return null;
            }
            catch (System.Exception ex)
            {
                // Passes the full exception text and the literal method name "GetByPk" to the
                // shared handler. If the handler returns, the method continues to the null below.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                // Error result. It is the same null as the not-found case.
                return null;
            }
        }
        
        /// <summary>
        /// Restituisce una collection con tutti i ClsTestOff
        /// </summary>
        /// <returns>Collection con tutti i ClsTestOff nella tabella</returns>
        public static ClsTestOff_Collection GetAllCollection()
        {
            // Wraps the fetch and the whole mapping loop. An exception thrown by any single record
            // discards the results mapped so far and returns null.
            try
            {
                // Fetches every row through testoff.GetAllCollection. No filter or paging argument
                // is passed, so the whole table is requested.
                testoff_Collection _testoff_Collection_DB = Lanveren.Model.DB.testoff.GetAllCollection();
                // The result collection is created before the null check. A null from the data
                // layer therefore produces an empty collection, not null.
                ClsTestOff_Collection _ClsTestOff_Collection = new ClsTestOff_Collection();
                // A single variable reused across iterations. Each call to ValorizzaClasseByDB
                // creates a new object, so the list still holds distinct instances.
                ClsTestOff ClsTestOffTemp = null;      

                if (_testoff_Collection_DB != null)
                {
                    // Keeps the order in which the data layer returns the records. No sorting is
                    // done here.
                    foreach (testoff _ClsTestOff_DB in _testoff_Collection_DB)
                    {
                        ClsTestOffTemp = ValorizzaClasseByDB(_ClsTestOff_DB);
                        // Adds one converted item per database record. For example, three records
                        // give a collection with Count 3.
                        _ClsTestOff_Collection.Add(ClsTestOffTemp);
                    }
                }

                // TotaleRighePerPaginazione is not set here and stays at its default of 0.
                return _ClsTestOff_Collection;
            }
            catch (System.Exception ex)
            {
                // Reports the full exception text under the literal method name
                // "GetAllCollection".
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                // Only the exception path returns null. The normal path always returns a
                // collection, which may be empty.
                return null;
            }
        }

        /// <summary>
        /// Lead che ha generato l'offerta
        /// </summary>
        /// <param name="codditt"></param>
        /// <param name="tipork"></param>
        /// <param name="anno"></param>
        /// <param name="serie"></param>
        /// <param name="numero"></param>
        /// <param name="versione"></param>
        /// <param name="lead"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool CRM_Offerte_Lead(string codditt, string tipork, int anno, string serie, int numero, int versione, out int lead, ref string msgErrore)
        {
            // Both output values are set before any check, so every return path leaves them
            // defined. A failed call always ends with lead at -1 and a non-empty message. A
            // successful call ends with an empty message.
            msgErrore = string.Empty;
            // -1 marks "no lead". A valid result is any value that was actually stored in
            // td_codlead, copied unchanged.
            lead = -1;
            // Reads the business code from the shared static ClsFramework state, not from this
            // object. The method's result therefore depends on that context having been set up
            // before the call.
            string cod_azi = ClsFramework.AziendaBusiness; // classe che gestisce l'azienda per gestire la stringa di connessione

            // Only the exact empty string is rejected. In that case no database call is made.
            if (cod_azi == string.Empty)
            {
                // The message names ClsFramework.CodiceDitta, not the codditt argument. The two
                // values can differ.
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // Uses the seven-argument testoff.GetByPk overload, which adds cod_azi. There is no
            // try/catch in this method, so exceptions from the lookup reach the caller, unlike in
            // the static GetByPk.
            testoff _testoffDB = testoff.GetByPk(codditt,tipork,anno,serie,numero,versione, cod_azi);
            // A missing row is reported through the bool result and the message, with lead left at
            // -1.
            if (_testoffDB == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            
            // Looks only at td_codlead on the fetched record. This object's own fields are neither
            // read nor updated by the method.
            if (_testoffDB.td_codlead != null)
            {
                // The cast cannot throw, because null has just been ruled out. For example, a
                // stored 42 gives lead 42, the result true, and an empty msgErrore.
                lead = (int)_testoffDB.td_codlead;
                // The only path that returns true.
                return true;
            }

            // Same text as the missing-row message. A row that exists with a null td_codlead is
            // indistinguishable from a missing row by message or by lead, which stays -1 in both
            // cases.
            msgErrore = "Nessun record trovato nel database del gestionale";
            // Returns false when the row exists but has no lead value.
            return false;
        }

        #endregion 
    }


    #region Collection
    /// <summary>
    /// Colecction degli ClsTestOff
    /// </summary>
    [Serializable()]
    public class ClsTestOff_Collection : System.Collections.Generic.List<ClsTestOff>
    {
        #region __________________  Proprietà e attributi privati   __________________

        /// <summary>
        /// Backing field for TotaleRighePerPaginazione. The collection is a plain List subclass, so
        /// its items and this int are independent; Count is not tied to this value.
        /// </summary>
        private int _totaleRighePerPaginazione;
        #endregion

        #region __________________  Costruttori   __________________

        /// <summary>
        /// Creates an empty list with the default capacity and the paging total at 0.
        /// </summary>
        public ClsTestOff_Collection()
        { }

        #endregion

        #region __________________   Setter / Getter   __________________

        /// <summary>
        /// Plain get/set with no check. The value is not compared with Count and not updated when
        /// items are added or removed, so whoever fills the list must set it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }

        #endregion
        
    }
    #endregion
}

/*
 * Holds one opportunity record as nullable properties and converts it to and from the
 * Lanveren.Model.DB.opportun model class. The static GetByPk and GetAllCollection load records
 * through the model and map each one with ValorizzaClasseByDB. When an exception occurs they log
 * it and return null. The instance methods Opportunita_Lead and Opportunita_Articolo read
 * ClsFramework's business company, stop with a message when it is empty, and return one field of
 * the record found by company and opportunity code. ValorizzaRecord maps the other way, into a new
 * model object.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsOpportun : Cls_Base
    {
        #region Costanti di Classe
        private const string NomeClasse = "ClsOpportun";
        #endregion Costanti di Classe

        #region Campi
        /// <summary>
        /// Static and public, so a single value is shared by all instances and any caller can
        /// replace it.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// Each field below backs the property of the same name; nullable types let a missing
        /// database value stay null instead of becoming 0 or a default date.
        /// </summary>
        private string _codditt;
        private Nullable<int> _op_codoppo;
        private Nullable<int> _op_codlead;
        private string _op_oggetto;
        private string _op_codart;
        private string _op_status;
        private Nullable<int> _op_opinc;
        private string _op_note;
        private Nullable<short> _op_codperv;
        private Nullable<short> _op_codtopp;
        private Nullable<short> _op_codmsos;
        private Nullable<DateTime> _op_ultagg;
        private string _op_opnome;
        private Nullable<int> _op_conseg;
        private Nullable<short> _op_agente;
        private Nullable<short> _op_agente2;
        private string _op_libstr1;
        private Nullable<short> _op_libint1;
        private Nullable<short> _op_codcptr;
        private Nullable<int> _op_codpartn;
        private Nullable<DateTime> _op_datopp;
        private Nullable<DateTime> _op_servdtua;
        private string _op_servdeleted;
        private Nullable<int> _op_clircodoprov;
        private string _op_clirdeleted;
        private string _op_clirupdated;
        private Nullable<DateTime> _op_clirdtua;
        private Nullable<DateTime> _op_datchiu;
        private Nullable<short> _op_codcamp;
        private string _op_opnomeinc;
        #endregion Campi

        #region Proprietà

        public string codditt { get { return _codditt; } set { _codditt = value; } }
        public Nullable<int> op_codoppo { get { return _op_codoppo; } set { _op_codoppo = value; } }
        public Nullable<int> op_codlead { get { return _op_codlead; } set { _op_codlead = value; } }
        public string op_oggetto { get { return _op_oggetto; } set { _op_oggetto = value; } }
        public string op_codart { get { return _op_codart; } set { _op_codart = value; } }
        public string op_status { get { return _op_status; } set { _op_status = value; } }
        public Nullable<int> op_opinc { get { return _op_opinc; } set { _op_opinc = value; } }
        public string op_note { get { return _op_note; } set { _op_note = value; } }
        public Nullable<short> op_codperv { get { return _op_codperv; } set { _op_codperv = value; } }
        public Nullable<short> op_codtopp { get { return _op_codtopp; } set { _op_codtopp = value; } }
        public Nullable<short> op_codmsos { get { return _op_codmsos; } set { _op_codmsos = value; } }
        public Nullable<DateTime> op_ultagg { get { return _op_ultagg; } set { _op_ultagg = value; } }
        /// <summary>
        /// The _Str property shares its backing field with op_ultagg and converts through
        /// TnetConvert in both directions, so setting either form replaces the other.
        /// </summary>
        public string op_ultagg_Str { get { return TnetConvert.ToDataString(_op_ultagg); } set { _op_ultagg = TnetConvert.ToDatetimeOrNull(value); } }
        public string op_opnome { get { return _op_opnome; } set { _op_opnome = value; } }
        public Nullable<int> op_conseg { get { return _op_conseg; } set { _op_conseg = value; } }
        public Nullable<short> op_agente { get { return _op_agente; } set { _op_agente = value; } }
        public Nullable<short> op_agente2 { get { return _op_agente2; } set { _op_agente2 = value; } }
        public string op_libstr1 { get { return _op_libstr1; } set { _op_libstr1 = value; } }
        public Nullable<short> op_libint1 { get { return _op_libint1; } set { _op_libint1 = value; } }
        public Nullable<short> op_codcptr { get { return _op_codcptr; } set { _op_codcptr = value; } }
        public Nullable<int> op_codpartn { get { return _op_codpartn; } set { _op_codpartn = value; } }
        public Nullable<DateTime> op_datopp { get { return _op_datopp; } set { _op_datopp = value; } }
        /// <summary>
        /// Same shared-field pattern as op_ultagg_Str: writing the string replaces op_datopp.
        /// </summary>
        public string op_datopp_Str { get { return TnetConvert.ToDataString(_op_datopp); } set { _op_datopp = TnetConvert.ToDatetimeOrNull(value); } }
        public Nullable<DateTime> op_servdtua { get { return _op_servdtua; } set { _op_servdtua = value; } }
        /// <summary>
        /// Writing this string replaces op_servdtua through the same backing field.
        /// </summary>
        public string op_servdtua_Str { get { return TnetConvert.ToDataString(_op_servdtua); } set { _op_servdtua = TnetConvert.ToDatetimeOrNull(value); } }
        public string op_servdeleted { get { return _op_servdeleted; } set { _op_servdeleted = value; } }
        public Nullable<int> op_clircodoprov { get { return _op_clircodoprov; } set { _op_clircodoprov = value; } }
        public string op_clirdeleted { get { return _op_clirdeleted; } set { _op_clirdeleted = value; } }
        public string op_clirupdated { get { return _op_clirupdated; } set { _op_clirupdated = value; } }
        public Nullable<DateTime> op_clirdtua { get { return _op_clirdtua; } set { _op_clirdtua = value; } }
        /// <summary>
        /// Writing this string replaces op_clirdtua through the same backing field.
        /// </summary>
        public string op_clirdtua_Str { get { return TnetConvert.ToDataString(_op_clirdtua); } set { _op_clirdtua = TnetConvert.ToDatetimeOrNull(value); } }
        public Nullable<DateTime> op_datchiu { get { return _op_datchiu; } set { _op_datchiu = value; } }
        /// <summary>
        /// Writing this string replaces op_datchiu through the same backing field.
        /// </summary>
        public string op_datchiu_Str { get { return TnetConvert.ToDataString(_op_datchiu); } set { _op_datchiu = TnetConvert.ToDatetimeOrNull(value); } }
        public Nullable<short> op_codcamp { get { return _op_codcamp; } set { _op_codcamp = value; } }
        public string op_opnomeinc { get { return _op_opnomeinc; } set { _op_opnomeinc = value; } }
        #endregion Proprietà


        #region Costruttore

        /// <summary>
        /// The parameterless constructor is the one the static mapping uses, so loaded objects
        /// carry no sender for the base.
        /// </summary>
        public ClsOpportun() { }
        public ClsOpportun(object senderPerGestore) : base(senderPerGestore) { }
        #endregion Costruttore




        #region Metodi Privati

        /// <summary>
        /// Crea un record della classe DB, valorizzato con le property di questa classe
        /// </summary>
        private Lanveren.Model.DB.opportun ValorizzaRecord()
        {
            // Copies every property one to one into a new model object. The _Str properties are
            // not listed because they share the DateTime fields. A new column must be added here,
            // in ValorizzaClasseByDB, and as a field and property, or it is dropped in one
            // direction.
            return new Lanveren.Model.DB.opportun()
            {
                codditt = this.codditt
               ,
                op_codoppo = this.op_codoppo
               ,
                op_codlead = this.op_codlead
               ,
                op_oggetto = this.op_oggetto
               ,
                op_codart = this.op_codart
               ,
                op_status = this.op_status
               ,
                op_opinc = this.op_opinc
               ,
                op_note = this.op_note
               ,
                op_codperv = this.op_codperv
               ,
                op_codtopp = this.op_codtopp
               ,
                op_codmsos = this.op_codmsos
               ,
                op_ultagg = this.op_ultagg
               ,
                op_opnome = this.op_opnome
               ,
                op_conseg = this.op_conseg
               ,
                op_agente = this.op_agente
               ,
                op_agente2 = this.op_agente2
               ,
                op_libstr1 = this.op_libstr1
               ,
                op_libint1 = this.op_libint1
               ,
                op_codcptr = this.op_codcptr
               ,
                op_codpartn = this.op_codpartn
               ,
                op_datopp = this.op_datopp
               ,
                op_servdtua = this.op_servdtua
               ,
                op_servdeleted = this.op_servdeleted
               ,
                op_clircodoprov = this.op_clircodoprov
               ,
                op_clirdeleted = this.op_clirdeleted
               ,
                op_clirupdated = this.op_clirupdated
               ,
                op_clirdtua = this.op_clirdtua
               ,
                op_datchiu = this.op_datchiu
               ,
                op_codcamp = this.op_codcamp
               ,
                op_opnomeinc = this.op_opnomeinc
            };
        }

        /// <summary>
        /// Legge le property, da dei dati salvati ad esempio su DB, e li assegna alle property interne di questa classe
        /// </summary>
        private static ClsOpportun ValorizzaClasseByDB(Lanveren.Model.DB.opportun objDb)
        {
            // Mirror of ValorizzaRecord, building a fresh ClsOpportun from the model object field
            // by field. objDb is dereferenced at once, and GetByPk checks it for null before
            // calling.
            return new ClsOpportun()
            {
                codditt = objDb.codditt
               ,
                op_codoppo = objDb.op_codoppo
               ,
                op_codlead = objDb.op_codlead
               ,
                op_oggetto = objDb.op_oggetto
               ,
                op_codart = objDb.op_codart
               ,
                op_status = objDb.op_status
               ,
                op_opinc = objDb.op_opinc
               ,
                op_note = objDb.op_note
               ,
                op_codperv = objDb.op_codperv
               ,
                op_codtopp = objDb.op_codtopp
               ,
                op_codmsos = objDb.op_codmsos
               ,
                op_ultagg = objDb.op_ultagg
               ,
                op_opnome = objDb.op_opnome
               ,
                op_conseg = objDb.op_conseg
               ,
                op_agente = objDb.op_agente
               ,
                op_agente2 = objDb.op_agente2
               ,
                op_libstr1 = objDb.op_libstr1
               ,
                op_libint1 = objDb.op_libint1
               ,
                op_codcptr = objDb.op_codcptr
               ,
                op_codpartn = objDb.op_codpartn
               ,
                op_datopp = objDb.op_datopp
               ,
                op_servdtua = objDb.op_servdtua
               ,
                op_servdeleted = objDb.op_servdeleted
               ,
                op_clircodoprov = objDb.op_clircodoprov
               ,
                op_clirdeleted = objDb.op_clirdeleted
               ,
                op_clirupdated = objDb.op_clirupdated
               ,
                op_clirdtua = objDb.op_clirdtua
               ,
                op_datchiu = objDb.op_datchiu
               ,
                op_codcamp = objDb.op_codcamp
               ,
                op_opnomeinc = objDb.op_opnomeinc
            };
        }
        #endregion Metodi Privati

        /// <summary>
        /// Loads one opportunity by company and opportunity code without passing a business
        /// company, unlike the instance methods below. A null result means either no record or an
        /// exception logged through ClsException with the label GetByPk. Callers cannot tell those
        /// two cases apart from the return value.
        /// </summary>
        public static ClsOpportun GetByPk(object par_codditt, object par_op_codoppo)
        {
            try
            {
                Lanveren.Model.DB.opportun objModDb = Lanveren.Model.DB.opportun.GetByPk(par_codditt, par_op_codoppo);
                if (objModDb != null)
                {
                    return ValorizzaClasseByDB(objModDb);
                }
                else
                {
                    return null;
                }
            }
            catch (System.Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        /// <summary>
        /// Restituisce la collection di ClsOpportun
        /// </summary>
        public static ClsOpportun_Collection GetAllCollection()
        {
            try
            {
                // A null collection from the model gives an empty ClsOpportun_Collection rather
                // than null; null is returned only after an exception is logged.
                // TotaleRighePerPaginazione stays 0 because nothing here sets it.
                Lanveren.Model.DB.opportun_Collection objColModDb1 = Lanveren.Model.DB.opportun.GetAllCollection();
                ClsOpportun_Collection objColClass = new ClsOpportun_Collection();
                if (objColModDb1 != null)
                {
                    foreach (Lanveren.Model.DB.opportun objModDb1 in objColModDb1)
                    {
                        objColClass.Add(ValorizzaClasseByDB(objModDb1));
                    }
                }
                return objColClass;

            }
            catch (System.Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }


        /// <summary>
        /// opportunità -> lead di riferimento
        /// il risultato sarà -1 in caso di errore
        /// </summary>
        public bool Opportunita_Lead(string codditt, int opportunita, out int lead, ref string msgErrore)
        {
            // lead starts at -1 and keeps it on every false result. It also stays -1 on a true
            // result when the record exists but op_codlead is null, so callers must check the
            // value as well as the bool. Example: a record with op_codlead 25 gives true and 25,
            // while a record with op_codlead null gives true and -1.
            msgErrore = string.Empty;
            lead = -1;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // This lookup passes the business company as a third argument, unlike the static
            // GetByPk above.
            Lanveren.Model.DB.opportun objModDb = Lanveren.Model.DB.opportun.GetByPk(codditt, opportunita, aziendabusiness);
            if (objModDb == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }

            if (objModDb.op_codlead != null)
                lead = (int)objModDb.op_codlead;
            return true;
        }

        /// <summary>
        /// returne il codice articolo dell'opportunità
        /// </summary>
        public bool Opportunita_Articolo(string codditt, int opportunita, out string codArt, ref string msgErrore)
        {
            // codArt starts empty, so every false result returns an empty string.
            msgErrore = string.Empty;
            codArt = string.Empty;

            string aziendabusiness = ClsFramework.AziendaBusiness;
            if (aziendabusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            Lanveren.Model.DB.opportun objModDb = Lanveren.Model.DB.opportun.GetByPk(codditt, opportunita, aziendabusiness);
            if (objModDb == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }

            // Copied as is: a null op_codart on the record gives a null codArt with a true result,
            // not the empty string set above.
            codArt = objModDb.op_codart;
            return true;
        }

    }

    /// <summary>
    /// Declared at namespace level, not nested like the other collections, and it is the type
    /// GetAllCollection returns.
    /// </summary>
    [Serializable()]
    public class ClsOpportun_Collection : List<ClsOpportun>
    {
        /// <summary>
        /// Independent of Count: the list can hold one page of opportunities while this field holds
        /// the unpaged total, and neither updates the other.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public ClsOpportun_Collection()
        {
        }
        /// <summary>
        /// Proprietà usata per salvare il totale delle righe che l'interrogazione sarebbe in grado di estrarre,
        /// senza indicare il filtro per pagine (START_INDEX/END_INDEX)
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

/*
 * Holds one lead record as a set of properties and looks leads up through the data-layer type
 * Lanveren.Model.DB.leads. Every lookup reads the business company from
 * ClsFramework.AziendaBusiness. When that value is empty, the lookup by email returns an empty
 * list, while the other lookups return false with a message naming ClsFramework.CodiceDitta. The
 * instance methods report through a bool result and a ref message, catching exceptions and putting
 * their full text in the message. ClsLeads_Collection is a serializable list of leads with a
 * separately stored paging total.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Each property maps one lead field onto its own backing field. Three date fields also have a
    /// _Str form that converts through TnetConvert.
    /// </summary>
    public class ClsLeads : Cls_Base
    {
        // Costante per identificare il nome della classe
        private const string NomeClasse = "ClsLeads";

        /// <summary>
        /// Nullable numeric and date fields keep a missing value as null rather than 0 or a default
        /// date. String fields stay null until set.
        /// </summary>
        private string _codditt;
        private int? _le_codlead;
        private string _le_descr1;
        private string _le_descr2;
        private string _le_indir;
        private string _le_cap;
        private string _le_citta;
        private string _le_prov;
        private string _le_codfis;
        private string _le_pariva;
        private string _le_telef;
        private string _le_faxtlx;
        private string _le_contatt;
        private DateTime? _le_ultagg;
        private short? _le_zona;
        private short? _le_categ;
        private short? _le_agente;
        private string _le_banc1;
        private string _le_banc2;
        private int? _le_abi;
        private int? _le_cab;
        private string _le_note;
        private string _le_stato;
        private short? _le_agente2;
        private string _le_note2;
        private string _le_email;
        private string _le_website;
        private string _le_usaem;
        private short? _le_codling;
        private string _le_status;
        private short? _le_codcana;
        private string _le_opnome;
        private string _le_webuid;
        private string _le_webpwd;
        private int? _le_conto;
        private string _le_siglaric;
        private string _le_cell;
        private string _le_titolo;
        private string _le_libstr1;
        private short? _le_libint1;
        private short? _le_codcptr;
        private int? _le_codpartn;
        private int? _le_opinc;
        private short? _le_codperv;
        private int? _le_coddest;
        private short? _le_clascon;
        private short? _le_listino;
        private DateTime? _le_servdtua;
        private string _le_servdeleted;
        private int? _le_clircodlprov;
        private string _le_clirdeleted;
        private string _le_clirupdated;
        private DateTime? _le_clirdtua;
        private int? _le_idoutlo;
        private string _le_privacy;
        private string _le_contattato;
        private string _le_nonint;


        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }
        public int? le_codlead
        {
            get { return _le_codlead; }
            set { _le_codlead = value; }
        }
        public string le_descr1
        {
            get { return _le_descr1; }
            set { _le_descr1 = value; }
        }
        public string le_descr2
        {
            get { return _le_descr2; }
            set { _le_descr2 = value; }
        }
        
        public string le_indir
        {
            get { return _le_indir; }
            set { _le_indir = value; }
        }
        public string le_cap
        {
            get { return _le_cap; }
            set { _le_cap = value; }
        }
        public string le_citta
        {
            get { return _le_citta; }
            set { _le_citta = value; }
        }
        public string le_prov
        {
            get { return _le_prov; }
            set { _le_prov = value; }
        }
        public string le_codfis
        {
            get { return _le_codfis; }
            set { _le_codfis = value; }
        }
        public string le_pariva
        {
            get { return _le_pariva; }
            set { _le_pariva = value; }
        }
        public string le_telef
        {
            get { return _le_telef; }
            set { _le_telef = value; }
        }
        public string le_faxtlx
        {
            get { return _le_faxtlx; }
            set { _le_faxtlx = value; }
        }
        public string le_contatt
        {
            get { return _le_contatt; }
            set { _le_contatt = value; }
        }
        public DateTime? le_ultagg
        {
            get { return _le_ultagg; }
            set { _le_ultagg = value; }
        }
        /// <summary>
        /// String view of le_ultagg over the same backing field. The getter formats through
        /// TnetConvert.ToDataString and the setter parses through TnetConvert.ToDatetimeOrNull, so
        /// setting either property changes both.
        /// </summary>
        public string le_ultagg_Str
        {
            get { return TnetConvert.ToDataString(_le_ultagg); }
            set { _le_ultagg = TnetConvert.ToDatetimeOrNull(value); }
        }
        public short? le_zona
        {
            get { return _le_zona; }
            set { _le_zona = value; }
        }
        public short? le_categ
        {
            get { return _le_categ; }
            set { _le_categ = value; }
        }
        public short? le_agente
        {
            get { return _le_agente; }
            set { _le_agente = value; }
        }
        public string le_banc1
        {
            get { return _le_banc1; }
            set { _le_banc1 = value; }
        }
        public string le_banc2
        {
            get { return _le_banc2; }
            set { _le_banc2 = value; }
        }
        public int? le_abi
        {
            get { return _le_abi; }
            set { _le_abi = value; }
        }
        public int? le_cab
        {
            get { return _le_cab; }
            set { _le_cab = value; }
        }
        public string le_note
        {
            get { return _le_note; }
            set { _le_note = value; }
        }
        public string le_stato
        {
            get { return _le_stato; }
            set { _le_stato = value; }
        }
        public short? le_agente2
        {
            get { return _le_agente2; }
            set { _le_agente2 = value; }
        }
        public string le_note2
        {
            get { return _le_note2; }
            set { _le_note2 = value; }
        }
        public string le_email
        {
            get { return _le_email; }
            set { _le_email = value; }
        }
        public string le_website
        {
            get { return _le_website; }
            set { _le_website = value; }
        }
        public string le_usaem
        {
            get { return _le_usaem; }
            set { _le_usaem = value; }
        }
        public short? le_codling
        {
            get { return _le_codling; }
            set { _le_codling = value; }
        }
        public string le_status
        {
            get { return _le_status; }
            set { _le_status = value; }
        }
        public short? le_codcana
        {
            get { return _le_codcana; }
            set { _le_codcana = value; }
        }
        public string le_opnome
        {
            get { return _le_opnome; }
            set { _le_opnome = value; }
        }
        public string le_webuid
        {
            get { return _le_webuid; }
            set { _le_webuid = value; }
        }
        public string le_webpwd
        {
            get { return _le_webpwd; }
            set { _le_webpwd = value; }
        }
        public int? le_conto
        {
            get { return _le_conto; }
            set { _le_conto = value; }
        }
        public string le_siglaric
        {
            get { return _le_siglaric; }
            set { _le_siglaric = value; }
        }
        public string le_cell
        {
            get { return _le_cell; }
            set { _le_cell = value; }
        }
        public string le_titolo
        {
            get { return _le_titolo; }
            set { _le_titolo = value; }
        }
        public string le_libstr1
        {
            get { return _le_libstr1; }
            set { _le_libstr1 = value; }
        }
        public short? le_libint1
        {
            get { return _le_libint1; }
            set { _le_libint1 = value; }
        }
        public short? le_codcptr
        {
            get { return _le_codcptr; }
            set { _le_codcptr = value; }
        }
        public int? le_codpartn
        {
            get { return _le_codpartn; }
            set { _le_codpartn = value; }
        }
        public int? le_opinc
        {
            get { return _le_opinc; }
            set { _le_opinc = value; }
        }
        public short? le_codperv
        {
            get { return _le_codperv; }
            set { _le_codperv = value; }
        }
        public int? le_coddest
        {
            get { return _le_coddest; }
            set { _le_coddest = value; }
        }
        public short? le_clascon
        {
            get { return _le_clascon; }
            set { _le_clascon = value; }
        }
        public short? le_listino
        {
            get { return _le_listino; }
            set { _le_listino = value; }
        }
        /// <summary>
        /// Nullable&lt;DateTime&gt; is the same type as the DateTime? used by the other date
        /// fields.
        /// </summary>
        public Nullable<DateTime> le_servdtua
        {
            get { return _le_servdtua; }
            set { _le_servdtua = value; }
        }
        /// <summary>
        /// Same string view as le_ultagg_Str, sharing the backing field of le_servdtua.
        /// </summary>
        public string le_servdtua_Str
        {
            get { return TnetConvert.ToDataString(_le_servdtua); }
            set { _le_servdtua = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string le_servdeleted
        {
            get { return _le_servdeleted; }
            set { _le_servdeleted = value; }
        }
        public int? le_clircodlprov
        {
            get { return _le_clircodlprov; }
            set { _le_clircodlprov = value; }
        }
        public string le_clirdeleted
        {
            get { return _le_clirdeleted; }
            set { _le_clirdeleted = value; }
        }
        public string le_clirupdated
        {
            get { return _le_clirupdated; }
            set { _le_clirupdated = value; }
        }
        public DateTime? le_clirdtua
        {
            get { return _le_clirdtua; }
            set { _le_clirdtua = value; }
        }
        /// <summary>
        /// Same string view as le_ultagg_Str, sharing the backing field of le_clirdtua.
        /// </summary>
        public string le_clirdtua_Str
        {
            get { return TnetConvert.ToDataString(_le_clirdtua); }
            set { _le_clirdtua = TnetConvert.ToDatetimeOrNull(value); }
        }
        public int? le_idoutlo
        {
            get { return _le_idoutlo; }
            set { _le_idoutlo = value; }
        }
        public string le_privacy
        {
            get { return _le_privacy; }
            set { _le_privacy = value; }
        }
        public string le_contattato
        {
            get { return _le_contattato; }
            set { _le_contattato = value; }
        }

        public string le_nonint
        {
            get { return _le_nonint; }
            set { _le_nonint = value; }
        }

        #region Costruttore
        /// <summary>
        /// Leaves base setup to Cls_Base's parameterless constructor.
        /// </summary>
        public ClsLeads()
        {
        }

        /// <summary>
        /// Hands the sender to the Cls_Base constructor.
        /// </summary>
        public ClsLeads(object sender) : base(sender)
        {
        }

        #endregion


        /// <summary>
        /// Questa funziona va a vedere nel database del gestionale se la mail passata appartiene a qualche LEAD
        /// </summary>
        /// <param name="lstEmail"></param>
        /// <returns></returns>
        public static List<string> GetLeadsByIndirizzoEmail(List<string> lstEmail)
        {
            // Only an exactly empty company string skips the query; a null value is passed on.
            // With no query, the empty list goes back, so the caller cannot tell a missing company
            // from no matching lead. Exceptions from the data layer are not caught here.
            string CodAzienda = ClsFramework.AziendaBusiness;
            List<string> leads = new List<string>();
            if (CodAzienda != string.Empty)
            {
                // The whole email list goes to the data layer in one call with the company code,
                // and the result replaces the empty list.
                leads = Lanveren.Model.DB.leads.GetLeadsByIndirizzoEmail(lstEmail, CodAzienda);
            }
            return leads;
        }


        /// <summary>
        /// Finds the lead tied to an account and destination pair. It returns true with codLead 0
        /// when no row comes back, so 0 means not found. Otherwise codLead is the first column of
        /// the first row; a first row starting with 57 gives 57.
        /// </summary>
        public bool GetLeadsFromClieForn(string par_codditt, int par_le_conto, int par_le_coddest, ref int codLead, ref string msgErrore)
        {
            msgErrore = string.Empty;
            // Reset before any check, so every false return leaves codLead at 0.
            codLead = 0;
            try
            {
                DataTable dtLeads = new DataTable();

                // The company comes from the framework; par_codditt is passed to the query
                // separately.
                string CodAzienda = ClsFramework.AziendaBusiness;
                if (CodAzienda == string.Empty)
                {
                    msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                    return false;
                }
                dtLeads = leads.GetLeadsFromClieForn(par_codditt, par_le_conto, par_le_coddest, CodAzienda);
                if (dtLeads != null && dtLeads.Rows.Count > 0)
                {
                    // Convert.ToInt32 throws on DBNull or on a non-numeric value, and the catch
                    // turns that into false with the exception text.
                    codLead = Convert.ToInt32(dtLeads.Rows[0][0]);
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Looks up the account code linked to a lead, again using the framework's company. A false
        /// from the data layer returns false with msgErrore still empty. That lets a caller tell a
        /// plain miss from an exception, whose text fills msgErrore.
        /// </summary>
        public bool GetClienteAssociatoALead(string par_codditt, int codiceLead, ref int codCliForn, ref string msgErrore)
        {
            msgErrore = string.Empty;
            // Zeroed first, so a return before the data-layer call leaves codCliForn at 0.
            codCliForn = 0;
            try
            {
                DataTable dtLeads = new DataTable();

                string CodAzienda = ClsFramework.AziendaBusiness;
                if (CodAzienda == string.Empty)
                {
                    msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                    return false;
                }
                // The data layer writes codCliForn through the ref argument and decides the bool
                // result.
                if (!leads.GetClienteAssociatoALead(par_codditt, codiceLead, CodAzienda, ref codCliForn))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the leads linked to the record identified by pn_datreg and pn_numreg, for the
        /// framework's company.
        /// </summary>
        public bool GetLeadsFromPriNot(string par_codditt, DateTime pn_datreg, int pn_numreg, ref DataTable dtLeads, ref string msgErrore)
        {
            msgErrore = string.Empty;
            try
            {
                // Replaced at once with a new empty table. On any false return the caller
                // therefore gets an empty table rather than the one it passed in. If the query
                // throws, the assignment below never happens and the empty table stays.
                dtLeads = new DataTable();

                string CodAzienda = ClsFramework.AziendaBusiness;
                if (CodAzienda == string.Empty)
                {
                    msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                    return false;
                }
                // On success dtLeads holds whatever the data layer returned, and the method
                // returns true even if that holds no rows.
                dtLeads = leads.GetLeadsFromPriNot(par_codditt, pn_datreg, pn_numreg, CodAzienda);
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }
    }

    /// <summary>
    /// Serializable list of ClsLeads with a paging total kept apart from Count.
    /// </summary>
    [Serializable]
    public class ClsLeads_Collection : List<ClsLeads>
    {
        /// <summary>
        /// A stored value, not derived from Count; it stays 0 until a caller sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsLeads_Collection()
        { 
        
        }

        /// <summary>
        /// questo numero indica il totale delle righe reperite con la query
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

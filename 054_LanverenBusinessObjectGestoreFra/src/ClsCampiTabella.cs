/*
 * Represents one field definition of a table (code, position, name, type, length and flags) and
 * converts it to and from the CampiTabella data record. Reads go through the static getters, which
 * fetch records and map each one with GetDB. Writes go through Insert, Update and Delete: each
 * first rebuilds a fresh record from the current properties with ValorizzaRecordByDB, then lets
 * that record act. The collection type adds ValidaAssociazioneOggetto, which checks that fields
 * mapped through CampoOggettoBus match a business object's field list one to one. It also checks
 * that they agree in type and length with the columns of BUS_SalvataggioDoc.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for clsCampiTabella.
    /// </summary>
    public class ClsCampiTabella : Cls_Base
    {
        public static object senderStatico;

        #region Constructors e Overload

        public ClsCampiTabella()
        {

        }
        public ClsCampiTabella(object senderPerGestore)
            : base(senderPerGestore)
        {

        }

        #endregion
        private const String NomeClasse = "ClsCampiTabella";
        private Int32 _CodTabella;
        private Int32 _CodCampo;
        private Int32 _Posizione;
        private String _Nome;
        private String _Tipo;
        private short _Lunghezza;
        private String _ChiavePrimaria;
        private String _ValDefault;
        private String _Univoco;
        private String _Obbligatorio;
        private String _Visibile;
        private String _Autoincrementante;
        private String _Metadato;
        private String _CampoOggettoBus;

        public int CodTabella
        {
            get { return _CodTabella; }
            set { _CodTabella = value; }
        }
        public int CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }
        public int Posizione
        {
            get { return _Posizione; }
            set { _Posizione = value; }
        }
        public String Nome
        {
            get { return _Nome; }
            set { _Nome = value; }
        }
        public String Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
        public short Lunghezza
        {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }
        }
        public String ChiavePrimaria
        {
            get { return _ChiavePrimaria; }
            set { _ChiavePrimaria = value; }
        }
        public String ValDefault
        {
            get { return _ValDefault; }
            set { _ValDefault = value; }
        }
        public String Univoco
        {
            get { return _Univoco; }
            set { _Univoco = value; }
        }
        public String Obbligatorio
        {
            get { return _Obbligatorio; }
            set { _Obbligatorio = value; }
        }
        public String Visibile
        {
            get { return _Visibile; }
            set { _Visibile = value; }
        }
        public String Autoincrementante
        {
            get { return _Autoincrementante; }
            set { _Autoincrementante = value; }
        }
        public String Metadato
        {
            get { return _Metadato; }
            set { _Metadato = value; }
        }
        public String CampoOggettoBus
        {
            get { return _CampoOggettoBus; }
            set { _CampoOggettoBus = value; }
        }

        public static ClsCampiTabella GetDB(CampiTabella db)
        {
            try
            {
                // CodTabella, CodCampo, Posizione and Lunghezza are read with .Value, so a record
                // with any of them null throws; the catch logs it and returns null. String fields
                // are copied as they are, nulls included.
                ClsCampiTabella t = new ClsCampiTabella
                {
                    CodTabella = db.CodTabella.Value,
                    CodCampo = db.CodCampo.Value,
                    Posizione = db.Posizione.Value,
                    Nome = db.Nome,
                    Tipo = db.Tipo,
                    Lunghezza = db.Lunghezza.Value,
                    ChiavePrimaria = db.ChiavePrimaria,
                    ValDefault = db.ValDefault,
                    Univoco = db.Univoco,
                    Obbligatorio = db.Obbligatorio,
                    Visibile = db.Visibile,
                    Autoincrementante = db.Autoincrementante,
                    Metadato = db.Metadato,
                    CampoOggettoBus = db.CampoOggettoBus
                };
                return t;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

        /// <summary>
        /// Metodo che valorizza un record CampiTabella con i valori dei campi dell' oggetto in questione
        /// </summary>
        /// <returns>Record di tipo CampiTabella</returns>
        public CampiTabella ValorizzaRecordByDB()
        {
            try
            {
                // A new record is built on every call, so changes made to a returned record do not
                // flow back into this object's properties.
                CampiTabella t = new CampiTabella
                {
                    CodTabella = CodTabella,
                    CodCampo = CodCampo,
                    Posizione = Posizione,
                    Nome = Nome,
                    Tipo = Tipo,
                    Lunghezza = Lunghezza,
                    ChiavePrimaria = ChiavePrimaria,
                    ValDefault = ValDefault,
                    Univoco = Univoco,
                    Obbligatorio = Obbligatorio,
                    Visibile = Visibile,
                    Autoincrementante = Autoincrementante,
                    Metadato = Metadato,
                    CampoOggettoBus = CampoOggettoBus
                };
                return t;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        private Boolean Valida()
        {
            return true;
        }
        private Boolean ValidaCancellazione()
        {
            return true;
        }

        public int Insert()
        {
            try
            {
                // -1 comes back both when Valida rejects the object and when an exception is
                // logged; otherwise the result is whatever the new record's Insert returns.
                if (!Valida())
                {
                    return -1;
                }
                else
                {
                    return this.ValorizzaRecordByDB().Insert();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return -1;
            }

        }
        public int Update()
        {
            try
            {
                if (!Valida())
                {
                    return -1;
                }
                else
                {
                    // Same contract as Insert: -1 on rejection or on a logged exception, otherwise
                    // the result of the rebuilt record's Update.
                    return ValorizzaRecordByDB().Update();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }

        }
        public int Delete()
        {
            try
            {
                // Uses ValidaCancellazione rather than Valida, and still rebuilds the full record
                // from the properties before calling Delete on it.
                if (ValidaCancellazione())
                {
                    return this.ValorizzaRecordByDB().Delete();
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }

        }

        /// <summary>
        /// Selezioniamo il record dalla tabella e carichiamo l' oggetto per chiave primaria
        /// </summary>
        /// <param name="codTab">Codice della tabella</param>
        /// <param name="codCampo">Codice del campo</param>
        public static ClsCampiTabella GetByPk(int codTab, int codCampo)
        {
            try
            {
                // Null means either that no row has this key pair or that an exception was logged.
                CampiTabella db = CampiTabella.GetByPk(codTab, codCampo);
                return db == null ? null : GetDB(db);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        public static ClsCampiTabella GetCampoKeyTabella(int codTab)
        {
            try
            {
                // Returns whatever record CampiTabella.GetCampoKeyTabella selects for the table,
                // mapped through GetDB; null when none is found or on a logged exception.
                var retDB = CampiTabella.GetCampoKeyTabella(codTab);
                return retDB == null ? null : GetDB(retDB);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCampoKeyTabella");
                return null;
            }
        }

        /// <summary>
        /// Seleziona tutti i campi.
        /// </summary>
		public static ClsCampiTabella_Collection GetAll()
        {
            // The result is created before the try, so the method never returns null; on an
            // exception the caller gets the items added so far.
            ClsCampiTabella_Collection retVal = new ClsCampiTabella_Collection();
            try
            {
                CampiTabella_Collection col = CampiTabella.GetAllCollection();
                if (col != null)
                {
                    foreach (CampiTabella item in col)
                    {
                        // GetDB returns null for a record it cannot map, and that null is added to
                        // the list as is, so callers may find null entries.
                        retVal.Add(GetDB(item));
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAll");
                return retVal;
            }
        }
        /// <summary>
        /// Seleziona tutti i campi di una tabella
        /// </summary>
        /// <param name="codtabella">Codice tabella per la quale effettuare la selezione</param>
        public static ClsCampiTabella_Collection GetAllByCodTabella(int codtabella)
        {
            // Same pattern as GetAll, limited to the fields of one table code: never null, and
            // partial on exception.
            ClsCampiTabella_Collection retVal = new ClsCampiTabella_Collection();
            try
            {
                CampiTabella_Collection col = CampiTabella.GetByCodice(codtabella);
                if (col != null)
                {
                    foreach(CampiTabella item in col)
                    {
                        retVal.Add(GetDB(item));
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllByCodTabella");
                return retVal;
            }
        }

        /// <summary>
        /// Seleziona tutti i campi di una tabella
        /// </summary>
        /// <param name="idCategoria">id categoria che equivale all'id della tabella</param>
        public static ClsCampiTabella_Collection GetByCodiceMultifile(int idCategoria)
        {
            // Same never-null and partial-on-exception behavior as GetAll, with rows coming from
            // CampiTabella.GetByCodiceMultifile.
            ClsCampiTabella_Collection retVal = new ClsCampiTabella_Collection();
            try
            {
                CampiTabella_Collection res = CampiTabella.GetByCodiceMultifile(idCategoria);
                if(res != null)
                {
                    foreach(CampiTabella item in res)
                    {
                        retVal.Add(GetDB(item));
                    }

                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceMultifile");
                return retVal;
            }
        }

    }
    #region ClsCampiTabella_Collection

    [Serializable()]
    public class ClsCampiTabella_Collection : System.Collections.Generic.List<ClsCampiTabella>
    {
        /// <summary>
        /// A caller-set total for paging, independent of the list's Count.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #region Property
        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }
        #endregion
        /// <summary>
        /// Checks this list of field definitions against the fields of business object
        /// codBusOggetto. Returns true only when no problem is found; otherwise strErrori explains
        /// each one. Stored definitions are read back by codTabella and each item's CodCampo, so
        /// the list should hold that table's fields.
        /// </summary>
        public Boolean ValidaAssociazioneOggetto( Int32 codTabella, String codBusOggetto, ref String strErrori )
        {
            // Cleared first so text from an earlier call never carries into this one.
            strErrori = String.Empty;
            // The base table must exist; its Descrizione is used in later messages.
            clsTabelle tab = clsTabelle.GetByPKStatic( codTabella );
            if( tab == null )
            {
                strErrori = "Tabella di base con codice " + codTabella + " non trovata";
                return false;
            }
            String[] arrCampiOggetto = null;
            if( !String.IsNullOrEmpty( codBusOggetto ) )
            {
                // With an object code, the object must exist and its field list must not be null.
                // An empty list passes here, and then every mapped table field is later reported
                // as not part of the object.
                BUS_Oggetti bus_Oggetto = BUS_Oggetti.GetByPk(codBusOggetto);
                if( bus_Oggetto == null )
                {
                    strErrori = "La tabella di base " + tab.Descrizione + " risulta associata all'oggetto business che ha codice " + codBusOggetto + Environment.NewLine + " tale oggetto non risulta esistente";
                    return false;
                }
                ClsBusOggetti busOgg = new ClsBusOggetti();
                arrCampiOggetto = busOgg.GetCampiOggettoPerAssociazioneMultifileTabBase( codBusOggetto );
                if( arrCampiOggetto == null )
                {
                    strErrori = "Nessun campo legato alla tabella di base " + tab.Descrizione;
                    return false;
                }
            }
            
            if( String.IsNullOrEmpty( codBusOggetto ) )
            {
                // With no object linked, any field that has CampoOggettoBus set is an error.
                List<ClsCampiTabella> col = FindAll(delegate(ClsCampiTabella x)
                        { return !String.IsNullOrEmpty(x.CampoOggettoBus); });
                if( col.Count > 0 )
                {
                    strErrori = "I campi della tabella di base risultano avere dei campi oggetto collegati ma la tabella di base non ha nessun oggetto collegato" ;
                    return false;
                }
            }
            else
            {
                String strCampiMancanti = String.Empty, strCampiRipetuti = String.Empty;
                // Each object field must be mapped exactly once, compared ignoring case. Example:
                // object fields A and B, with table fields mapped to "a" and "a", report A as
                // repeated and B as missing.
                foreach( String s in arrCampiOggetto )
                {
                    Int32 conteggio = FindAll(delegate(ClsCampiTabella x)
                        { return String.Compare(x.CampoOggettoBus, s, true) == 0; }).Count;
                    if (conteggio == 0)
                    {
                        strCampiMancanti += s + Environment.NewLine;
                    }
                    else if (conteggio > 1)
                    {
                        strCampiRipetuti += s + Environment.NewLine;
                    }
                }
                String strCampiTabBaseMancanti = "", strCampiTabBaseTipoDiscordeTraTabTmpEOgg = "";
                // Reverse check: every mapped table field must name one of the object's fields.
                // The type comparison below runs for every mapped field, whether it was found or
                // not.
                foreach( ClsCampiTabella cam in this )
                {
                    if (!String.IsNullOrEmpty(cam.CampoOggettoBus))
                    {
                        Boolean trovato = false;
                        foreach (String s in arrCampiOggetto)
                        {
                            if (String.Compare(cam.CampoOggettoBus, s, true) == 0)
                            {
                                trovato = true;
                                break;
                            }
                        }
                        if (!trovato)
                        {
                            strCampiTabBaseMancanti += cam.CampoOggettoBus + Environment.NewLine;
                        }
                        // Type and length on the object side come from the BUS_SalvataggioDoc
                        // column with the mapped name. The table side comes from the stored
                        // CampiTabella record, not from this in-memory item, so unsaved edits to
                        // Tipo or Lunghezza are not what gets compared.
                        Lanveren.Model.DB.filtro schema = filtro.GetSysColumnsType("BUS_SalvataggioDoc", cam.CampoOggettoBus);
                        CampiTabella tmpCampo = CampiTabella.GetByCodiceNumCampo(codTabella, cam.CodCampo);
                        Int32 lunCampoTabBase = 0;
                        // schema.tipo holds the length as text; if it does not parse, TryParse
                        // leaves 0 and 0 is compared.
                        Int32.TryParse(schema.tipo, out lunCampoTabBase);
                        String strTipo = String.Empty;
                        // A false result from ConfrontaCampi lists the field as differing in type
                        // or length.
                        if (!ClsUtilityCompareCampi.ConfrontaCampi(tmpCampo.Tipo, tmpCampo.Lunghezza, schema.descrizione, lunCampoTabBase, out strTipo))
                        {
                            strCampiTabBaseTipoDiscordeTraTabTmpEOgg += cam.CampoOggettoBus + Environment.NewLine;
                        }
                    }
                }

                // Messages are appended in a fixed order (repeated, missing, not in the object,
                // type mismatch), each starting with a newline, so a non-empty strErrori always
                // begins with Environment.NewLine.
                if (!String.IsNullOrEmpty(strCampiRipetuti))
                {
                    strErrori += Environment.NewLine + "I seguenti campi dell'oggetto " + codBusOggetto +
                        " sono stati associati a più campi della tabella di base:" + Environment.NewLine + strCampiRipetuti;
                }
                if (!String.IsNullOrEmpty(strCampiMancanti))
                {
                    strErrori += Environment.NewLine + "I seguenti campi dell'oggetto " + codBusOggetto +
                        " non sono stati associati a nessun campo della tabella di base:" + Environment.NewLine + strCampiMancanti;
                }

                if (!String.IsNullOrEmpty(strCampiTabBaseMancanti))
                {
                    strErrori += Environment.NewLine + "I seguenti campi sono stati associati ai campi della tabella di base " +
                        "ma non fanno parte dell'oggetto " + codBusOggetto + Environment.NewLine + strCampiTabBaseMancanti;
                }
                if (!String.IsNullOrEmpty(strCampiTabBaseTipoDiscordeTraTabTmpEOgg))
                {
                    strErrori += Environment.NewLine + "I seguenti campi sono discordi nel tipo e/o lunghezza rispetto " +
                        "al campo della tabella di base a cui sono associati " + Environment.NewLine + strCampiTabBaseTipoDiscordeTraTabTmpEOgg;
                }

                // Any collected message makes the result false.
                if (!String.IsNullOrEmpty(strErrori))
                {
                    return false;
                }
            }
            return true;
        }
    }
    #endregion
}

/*
 * Maps rows of the Tabelle table to clsTabelle objects and back, turning the "S"/"N" columns
 * Generale, Schedulazione and CaricamentoAutomaticoDatiInCategorie into booleans. Every lookup (by
 * key, all rows, or a list of codes) builds its results through GetTabelleGestitiByDB. Insert,
 * Update and Delete go through ValorizzaRecordTabelleGestitiByDB, which builds a Tabelle from the
 * instance's current fields before the record's own method is called. Errors are logged through
 * ClsException.GestException and turned into null or 0. clsTabelle_Collection is the list type the
 * multi-row lookups return, and it carries an extra integer for paging.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class clsTabelle : Cls_Base
    {
        #region Parameters

        private const string NomeClasse = "clsTabelle";
        private int? codice;
        private string descrizione;
        private bool caricamentoAutomaticoDatiInCategorie;
        private bool generale;
        private bool schedulazione;

        private string _CodiceOggettoBus;

        private string _IdentificativoAssociazioneMultipla;
        #endregion
        #region COSTRUTTORI

        public clsTabelle() : base() { }

        public clsTabelle(object sender) : base(sender) { }
        #endregion

        #region Properties

        public int? Codice
        {
            get { return this.codice; }
            set { codice = value; }
        }
        public string Descrizione
        {
            get { return this.descrizione; }
            set { descrizione = value; }
        }
        public bool CaricamentoAutomaticoDatiInCategorie
        {
            get { return this.caricamentoAutomaticoDatiInCategorie; }
            set { caricamentoAutomaticoDatiInCategorie = value; }
        }
        public bool Generale
        {
            get { return this.generale; }
            set { generale = value; }
        }
        public bool Schedulazione
        {
            get { return this.schedulazione; }
            set { schedulazione = value; }
        }
        public string CodiceOggettoBus { get => _CodiceOggettoBus; set => _CodiceOggettoBus = value; }
        public string IdentificativoAssociazioneMultipla { get => _IdentificativoAssociazioneMultipla; set => _IdentificativoAssociazioneMultipla = value; }


        #endregion

        #region METODI
        #region GESTIONE GET

        /// <summary>
        /// Builds the instance through the parameterless constructor, so the results carry no
        /// sender. A flag is true only for "S"; "N", null or any other text gives false.
        /// </summary>
        private static clsTabelle GetTabelleGestitiByDB(Tabelle tipoDB)
        {
            try
            {
                return new clsTabelle
                {
                    generale = (tipoDB.Generale == "S" ? true : false),
                    schedulazione = (tipoDB.Schedulazione == "S" ? true : false),
                    caricamentoAutomaticoDatiInCategorie = (tipoDB.CaricamentoAutomaticoDatiInCategorie == "S" ? true : false),
                    descrizione = tipoDB.Descrizione,
                    codice = tipoDB.Codice,
                    CodiceOggettoBus = tipoDB.CodiceOggettoBus,
                    IdentificativoAssociazioneMultipla = tipoDB.IdentificativoAssociazioneMultipla
                }; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTabelleGestitiByDB");
                return null; //return value
            }
        }
        /// <summary>
        /// Copies every field, including Codice, into a new record. Insert, Update and Delete all
        /// start from this record, so a field never set on the object reaches it as null, or as "N"
        /// for a flag.
        /// </summary>
        private Tabelle ValorizzaRecordTabelleGestitiByDB()
        {

            try
            {
                return new Tabelle
                {
                    Generale = this.generale ? "S" : "N",
                    CaricamentoAutomaticoDatiInCategorie = this.caricamentoAutomaticoDatiInCategorie ? "S" : "N",
                    CodiceOggettoBus = this.CodiceOggettoBus,
                    Schedulazione = this.schedulazione ? "S" : "N",
                    Codice = this.codice,
                    Descrizione = this.descrizione,
                    IdentificativoAssociazioneMultipla = this.IdentificativoAssociazioneMultipla
                }; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordTabelleGestitiByDB");
                return null; //return value
            }
        }

        /// <summary>
        /// FUNZIONE PER RECUPERARE UNA TABELLA PER CODICE
        /// </summary>
        public clsTabelle GetByPK(object codiceTabella)
        {
            try
            {
                // This instance method never uses the instance's fields and behaves exactly like
                // GetByPKStatic. A missing row and a failed read both yield null.
                Tabelle tipoDB = Tabelle.GetByPk(codiceTabella);

                if (tipoDB != null)
                    return GetTabelleGestitiByDB(tipoDB); //return value
                else
                    return null; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null; //return value
            }
        }

        /// <summary>
        /// FUNZIONE PER RECUPERARE UNA TABELLA PER CODICE, USATA COME STATIC
        /// </summary>
        public static clsTabelle GetByPKStatic(object codiceTabella)
        {
            try
            {
                // Yields null when no row matches the key and also when the lookup throws.
                Tabelle tipoDB = Tabelle.GetByPk(codiceTabella);

                if (tipoDB != null)
                    return GetTabelleGestitiByDB(tipoDB); //return value
                else
                    return null; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPKStatic");
                return null; //return value
            }
        }

        /// <summary>
        /// Carica tutte le tabelle
        /// </summary>
        public clsTabelle_Collection GetAllCollection()
        {
            try
            {
                clsTabelle_Collection objTabelle = new clsTabelle_Collection();

                // Rows come back ordered by the Descrizione column, and the result keeps that
                // order. An empty table gives an empty collection, while a failure gives null.
                foreach (Tabelle tipoDB in Tabelle.GetAllCollection_Ord("Descrizione"))
                {
                    objTabelle.Add(GetTabelleGestitiByDB(tipoDB));
                }

                return objTabelle; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null; //return value
            }
        }

        /// <summary>
        /// FUNZIONE PER RECUPERARE UNA LISTA DI TABELLE
        /// </summary>
        public static clsTabelle_Collection GetTabelleByCodici(List<object> elencocodiciTabelle)
        {
            // Created before the try, so the no-data paths below return an empty collection rather
            // than null; only an exception returns null.
            clsTabelle_Collection elencoTabelle = new clsTabelle_Collection();

            try
            {
                clsTabelle tabella;

                Tabelle_Collection tabelleDB = Tabelle.GetTabelleByCodici(elencocodiciTabelle);

                if (tabelleDB != null)
                {
                    if (tabelleDB.Count > 0)
                    {
                        // Walks the requested codes rather than the rows read, so the result
                        // follows the caller's order and skips codes that have no row. For
                        // example, asking for [5, 2, 9] when only 2 and 5 exist gives the tables
                        // for 5 and then 2. A code listed twice yields the same table twice.
                        foreach (var cod in elencocodiciTabelle)
                        {
                            // Each code is converted with Convert.ToInt32 for the comparison. A
                            // code that cannot be converted throws, and the catch then returns
                            // null for the whole list. A row whose Codice is null never matches.
                            Tabelle tipoDB = tabelleDB.Find(x => x.Codice == Convert.ToInt32(cod));

                            if (tipoDB != null)
                            {
                                tabella = GetTabelleGestitiByDB(tipoDB);

                                elencoTabelle.Add(tabella);
                            }
                        }
                    }
                }

                return elencoTabelle; //return value
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTabelleByCodici");
                return null; //return value
            }
        }


        #endregion
        #region END GET

        /// <summary>
        /// SALVA UNA NUOVA TABELLA
        /// </summary>
        public int Insert()
        {
            try
            {
                // Returns whatever the built record's Insert returns, or 0 when it throws.
                return ValorizzaRecordTabelleGestitiByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0; //return value
            }
        }
        /// <summary>
        /// FUNZIONE PER AGGIORNARE UNA TABELLA
        /// </summary>
        public int Update()
        {

            try
            {
                // Every field of this object goes into the record passed to Update, including ones
                // never set. Returns 0 when it throws.
                return ValorizzaRecordTabelleGestitiByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0; //return value
            }
        }
        /// <summary>
        /// ELIMINA UNA TABELLA
        /// </summary>
        public int Delete()
        {

            try
            {
                // The record passed to Delete is built from all current fields, not from the key
                // alone. Returns 0 when it throws.
                return ValorizzaRecordTabelleGestitiByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0; //return value
            }
        }
        #endregion
        #endregion
    }

    /// <summary>
    /// A list of clsTabelle with one extra integer, TotaleRighePerPaginazione, kept alongside the
    /// items. The constructor does not set it, so it starts at 0.
    /// </summary>
    [Serializable]
    public class clsTabelle_Collection : List<clsTabelle>
    {
        private int _totaleRighePerPaginazione;

        public clsTabelle_Collection() { }
        public int TotaleRighePerPaginazione
        {
            get => _totaleRighePerPaginazione;
            set => _totaleRighePerPaginazione = value;
        }

    }
}

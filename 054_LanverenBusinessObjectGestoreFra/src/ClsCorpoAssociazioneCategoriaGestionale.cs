/*
 * Holds one link between a field of a category (CodCategoria with CodiceCampoBed) and a column
 * named NomeCampoBus in a management-system table. The link is keyed by company, object code, type
 * progressive, series and register, and this code moves it to and from
 * BUS_Link_CampiOggetto_CampiCategoria records. Writes go through a private mapper that builds a
 * model record from the properties; Insert then chooses between insert and update by a key lookup.
 * ValidaDatiMessaggio checks required fields, resolves the table name through the header class,
 * and compares that column with the category field; ValidaDati and ControllaCorrettezzaCampi1
 * build on it. Readers map records back through GetCorpoDB or
 * GetCampiCategoriaTabGestionaleGestitiByDB. Most methods log exceptions and return null or 0.
 */
namespace Lanveren.BusinessObject.GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using Lanveren.BusinessObject.GestoreFiles;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

    public class ClsCorpoAssociazioneCategoriaGestionale : Cls_Base
    {
        const string NomeClasse = "CorpoAssociazioneCategoriaGestionale";

        private string _AziendaBusiness;
        private string _CodOggetto;
        private Nullable<int> _ProgressivoTipo;
        private Nullable<int> _CodCategoria;
        private string _NomeCampoBus;
        private Nullable<int> _CodiceCampoBed;
        private string _Serie;
        private string _Registro;
        private bool _IsNew;
        /// <summary>
        /// Defaults to a single space; GetAllCollection passes the same value to every row. The
        /// value reaches the header lookup in ValidaDatiMessaggio.
        /// </summary>
        private string _FiltroWhere = " ";

        /// <summary>
        /// Passes the sender to the base constructor and also keeps it in senderPerGestore; the
        /// parameterless constructor sets that field to null.
        /// </summary>
        public ClsCorpoAssociazioneCategoriaGestionale(object sender)
            : base(sender)
        {
            senderPerGestore = sender;
        }

        public ClsCorpoAssociazioneCategoriaGestionale()
        {
            senderPerGestore = null;
        }

        public static object senderStatico;

        public string AziendaBusiness
        {
            get
            {
                return this._AziendaBusiness;
            }
            set
            {
              
                this._AziendaBusiness = value;
            }
        }

        public string CodOggetto
        {
            get
            {
                return this._CodOggetto;
            }
            set
            {
             
                this._CodOggetto = value;
            }
        }

        public Nullable<int> ProgressivoTipo
        {
            get
            {
                return this._ProgressivoTipo;
            }
            set
            {
               
                this._ProgressivoTipo = value;
            }
        }

        public Nullable<int> CodCategoria
        {
            get
            {
                return this._CodCategoria;
            }
            set
            {
            
                this._CodCategoria = value;
            }
        }

        public string NomeCampoBus
        {
            get
            {
                return this._NomeCampoBus;
            }
            set
            {
               
                this._NomeCampoBus = value;
            }
        }

        public Nullable<int> CodiceCampoBed
        {
            get
            {
                return this._CodiceCampoBed;
            }
            set
            {
               
                this._CodiceCampoBed = value;
            }
        }

        public string Serie
        {
            get
            {
                return this._Serie;
            }
            set
            {
               
                this._Serie = value;
            }
        }

        public string Registro
        {
            get
            {
                return this._Registro;
            }
            set
            {
                
                this._Registro = value;
            }
        }

        public string FiltroWhere
        {
            get { return this._FiltroWhere; }
            set { this._FiltroWhere = value; }
        }

        public bool IsNew
        {
            get
            {
                return this._IsNew;
            }
            set
            {
                  this._IsNew = value;
            }
        }

        /// <summary>
        /// Acts as an upsert: the seven key values are looked up first, then the row is inserted if
        /// absent or updated if present. NomeCampoBus is not part of the key, so calling this again
        /// with the same key and a different column name replaces the mapping. Returns what the
        /// model Insert or Update returns, or 0 after an exception.
        /// </summary>
        public int Insert()
        {
            try
            {
                BUS_Link_CampiOggetto_CampiCategoria rec
                    = this.ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();


                // The lookup uses the values already copied into rec, so it checks exactly the key
                // that will be written.
                BUS_Link_CampiOggetto_CampiCategoria rectest = BUS_Link_CampiOggetto_CampiCategoria.GetByPk(rec.AziendaBusiness
                                                                                                                , rec.CodOggetto
                                                                                                                , rec.ProgressivoTipo
                                                                                                                , rec.CodCategoria
                                                                                                                , rec.CodiceCampoBed
                                                                                                                , rec.Serie
                                                                                                                , rec.Registro);

                if (rectest == null)
                {
                    return rec.Insert();
                }
                else
                {
                    return rec.Update();
                }

            }
            catch (Exception w)
            {
                Utility.ClsException.GestException(w.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Writes without checking that the row exists; the model Update decides what happens when
        /// no row matches the key.
        /// </summary>
        public int Update()
        {
            try
            {
                BUS_Link_CampiOggetto_CampiCategoria rec
                    = ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();
                return rec.Update();
            }
            catch (Exception w)
            {
                Utility.ClsException.GestException(w.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Deletes by the key values built from the current properties; other fields of the record
        /// do not select the row.
        /// </summary>
        public int Delete()
        {
            try
            {
                BUS_Link_CampiOggetto_CampiCategoria rec
                    = ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();
                return rec.Delete();
            }
            catch (Exception w)
            {
                Utility.ClsException.GestException(w.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        /// <summary>
        /// Builds the model record from the properties. IsNew is not copied, so the record keeps
        /// its own default for it.
        /// </summary>
        private BUS_Link_CampiOggetto_CampiCategoria ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB()
        {
            try
            {
                return new BUS_Link_CampiOggetto_CampiCategoria
                {
                    AziendaBusiness = this.AziendaBusiness,
                    CodCategoria = this.CodCategoria,
                    CodiceCampoBed = this.CodiceCampoBed,
                    CodOggetto = this.CodOggetto,
                    NomeCampoBus = this.NomeCampoBus,
                    ProgressivoTipo = this.ProgressivoTipo,
                    Registro = this.Registro,
                    Serie = this.Serie
                };
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Returns an empty string when the mapping is valid, otherwise a single message. The
        /// required-field checks run in order (company, category, category field, column name) and
        /// stop at the first failure. With non-short-circuit |, both comparisons run, but comparing
        /// a null string with string.Empty does not throw.
        /// </summary>
        public string ValidaDatiMessaggio()
        {
            string msg = string.Empty;
            try
            {
                if (this.AziendaBusiness == null | this.AziendaBusiness == string.Empty)
                {
                    msg = "Il nome azienda non può essere nullo.";
                    return msg;
                }
                if (!(this.CodCategoria.HasValue))
                {
                    msg += "La categoria non può essere nulla.";
                    return msg;
                }
                if (!(this.CodiceCampoBed.HasValue))
                {
                    msg += "Il campo della categoria non può essere nullo.";
                    return msg;
                }
                if (this.NomeCampoBus == null | this.NomeCampoBus == string.Empty)
                {
                    msg += "Il nome campo gestionale non può essere nullo.";
                    return msg;
                }
                // varTable stays empty when no header matches the key, and the column lookup then
                // runs against an empty table name.
                string varTable = string.Empty;
                //Prendo il nome della tabella associata alla categoria sul quale sto lavorando
                ClsTestaAssociazioneCategoriaGestionale ass = ClsTestaAssociazioneCategoriaGestionale.GetByPK(this.AziendaBusiness,
                                                                                                               this.CodOggetto,
                                                                                                               this.ProgressivoTipo,
                                                                                                               this.CodCategoria,
                                                                                                               this.Serie,
                                                                                                               this.Registro,this.FiltroWhere);
                if (!(ass == null))
                {
                    varTable = ass.TabellaGestionale;
                }

                //Controllo se esiste il campo nella tabella
                filtro campogest = ClsFiltro.GetTipoColonna(this.AziendaBusiness, varTable, this.NomeCampoBus);
                string amsg = "";
                // A null result from GetTipoColonna means the column was not found in that table,
                // and the method returns right away.
                if (campogest == null)
                {
                    amsg = " Il campo del gestionale: " + this.NomeCampoBus + " della tabella " + varTable + " NON esiste nel database del gestionale " + amsg;
                    msg = msg + amsg;
                    return msg;
                }
                else
                {
                    //Prendo la descrizione del campo Bus associato
                    StrutturaProspettive campobf = StrutturaProspettive.GetByPk(this.CodCategoria, this.CodiceCampoBed);

                    // TryParse leaves lungh at 0 when campogest.tipo is not a number, so the
                    // comparison then sees length 0 on the management side.
                    int lungh = 0;
                    int.TryParse(campogest.tipo, out lungh);

                    // ConfrontaCampi compares the type and length of the category field against
                    // the column and reports its detail through amsg. When it fails, the detail is
                    // prefixed with the two field names and tables; the category table's
                    // description is used only if Tabelle.GetByPk finds it.
                    if (!Utility.ClsUtilityCompareCampi.ConfrontaCampi(campobf.Tipo, campobf.Lunghezza, campogest.descrizione, lungh, out amsg))
                    {
                        Tabelle tabella = Tabelle.GetByPk(campobf.CodScheda);
                        if (!(tabella == null))
                        {
                            amsg = " Il confronto tra  il campo " + campobf.Nome + " della tabella" + tabella.Descrizione + " di Business File  e il campo  " + this.NomeCampoBus + " della tabella " + varTable + " del gestionale : " + amsg;
                        }
                        else
                        {
                            amsg = " Il confronto tra  il campo " + campobf.Nome + " della tabella  di Business File  e il campo  " + this.NomeCampoBus + " della tabella " + varTable + " del gestionale : " + amsg;
                        }
                        
                    }
                    // amsg is appended even when ConfrontaCampi returns true, so the result is
                    // empty only when it leaves amsg empty.
                    msg = msg + amsg;
                }
                return msg;
            }
            catch (Exception w)
            {
                // The exception text becomes the message, so ValidaDati reports a failure instead
                // of throwing.
                return w.ToString();
            }
        }

        /// <summary>
        /// Logs the validation message, then asks for the unique mapped fields of this header. Null
        /// ProgressivoTipo or CodCategoria become 0 through Convert.ToInt32. The loop returns false
        /// on the first row whether Univoco is "S" (logged as an error) or not (logged as a
        /// warning). The method therefore returns true only when the query yields no rows, and
        /// false after any exception.
        /// </summary>
        public bool ControllaCorrettezzaCampi1()
        {
            try
            {

                ClsGestoreFiles.CustomLog(this.ValidaDatiMessaggio(), true);

                var finproiettamb = Lanveren.Model.DB.QueryCustom.GetCampiUnivociMappati(this.AziendaBusiness, this.CodOggetto, Convert.ToInt32(this.ProgressivoTipo), Convert.ToInt32(this.CodCategoria), this.Serie, this.Registro);
                foreach (DataRow dr in finproiettamb.Rows)
                {
                    if (dr["Univoco"].ToString().Equals("S"))
                    {
                        ClsGestoreFiles.CustomLog("Non è stato associato il campo'" + dr["Descrizione"].ToString() + " della tabella di " + ClsFramework.TipoProgramma.ToString() + "; tale campo è univoco e pertanto deve necessariamente essere associato ad un qualche campo della tabella del gestionale", false);
                        return false;
                    }
                    else
                    {
                        ClsGestoreFiles.CustomLog("WARNING: Non è stato associato il campo " + dr["Descrizione"].ToString() + " della tabella di " + ClsFramework.TipoProgramma.ToString() + "; tale campo è obbligatorio e pertanto è consigliato che venga associato ad un qualche campo della tabella del gestionale. Tuttavia non associare tale campo non impedirà il corretto funzionamento della procedura di integrazione", false);
                        return false;
                    }


                }
                return true;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "ControllaCorrettezzaCampi1");
                return false;
            }
        }

        /// <summary>
        /// Sets msg to the text from ValidaDatiMessaggio and returns true only when it is empty;
        /// with bSendMsg the text is also passed to GestException.
        /// </summary>
        public  bool ValidaDati(bool bSendMsg, ref string msg)
        {
            msg = ValidaDatiMessaggio();
            if (msg == string.Empty) { return true;}
            else
            {
                if (bSendMsg) { Utility.ClsException.GestException(msg, Utility.enumErrorType.ERRORE, "ValidaDati"); }
                return false;
            }
        }

        /// <summary>
        /// Loads every link row and gives each the filter " ". An entry is null when GetCorpoDB
        /// fails for that row.
        /// </summary>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection()
        {
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection results = new CorpoAssociazioneCategoriaGestionale_Collection();
                BUS_Link_CampiOggetto_CampiCategoria_Collection allrecords = BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection();
                foreach (BUS_Link_CampiOggetto_CampiCategoria p in allrecords)
                {
                    results.Add(GetCorpoDB(p," "));
                }
                return results;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Instance method that reads none of this instance's fields. It maps with
        /// GetCampiCategoriaTabGestionaleGestitiByDB, so the results have IsNew false and
        /// FiltroWhere at its default " ".
        /// </summary>
        public CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection_old(string AziendaBusiness, int CodCategoria, int ProgrTipo)
        {
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection results = new CorpoAssociazioneCategoriaGestionale_Collection();
                BUS_Link_CampiOggetto_CampiCategoria_Collection allrecords = BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(AziendaBusiness,CodCategoria,ProgrTipo);
                foreach (BUS_Link_CampiOggetto_CampiCategoria p in allrecords)
                {
                    results.Add(this.GetCampiCategoriaTabGestionaleGestitiByDB(p));
                }
                return results;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection_old");
                return null;
            }
        }

        /// <summary>
        /// Same mapping as the method above, with CodOggetto added to the filter passed to the
        /// model layer.
        /// </summary>
        public CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection(string AziendaBusiness, int CodCategoria,string CodOggetto, int ProgrTipo)
        {
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection results = new CorpoAssociazioneCategoriaGestionale_Collection();
                BUS_Link_CampiOggetto_CampiCategoria_Collection allrecords = BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(AziendaBusiness, CodCategoria, CodOggetto, ProgrTipo);
                foreach (BUS_Link_CampiOggetto_CampiCategoria p in allrecords)
                {
                    results.Add(this.GetCampiCategoriaTabGestionaleGestitiByDB(p));
                }
                return results;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        #region Funzioni di utilità


        /// <summary>
        /// Copies the eight link fields only; IsNew and FiltroWhere keep the defaults set by the
        /// parameterless constructor.
        /// </summary>
        private ClsCorpoAssociazioneCategoriaGestionale GetCampiCategoriaTabGestionaleGestitiByDB(BUS_Link_CampiOggetto_CampiCategoria tipoCampo)
        {
            try
            {
                return new ClsCorpoAssociazioneCategoriaGestionale
                {
                    AziendaBusiness = tipoCampo.AziendaBusiness,
                    CodCategoria = tipoCampo.CodCategoria,
                    CodiceCampoBed = tipoCampo.CodiceCampoBed,
                    CodOggetto = tipoCampo.CodOggetto,
                    NomeCampoBus = tipoCampo.NomeCampoBus,
                    ProgressivoTipo = tipoCampo.ProgressivoTipo,
                    Registro = tipoCampo.Registro,
                    Serie = tipoCampo.Serie
                };
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetCampiCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Unlike the private mapper used by Insert, Update and Delete, this record carries IsNew
        /// as well.
        /// </summary>
        public static BUS_Link_CampiOggetto_CampiCategoria GetCorpoBF(ClsCorpoAssociazioneCategoriaGestionale t)
        {
            try
            {
                return new BUS_Link_CampiOggetto_CampiCategoria
                {
                    AziendaBusiness = t._AziendaBusiness,
                    CodCategoria = t._CodCategoria,
                    CodiceCampoBed = t._CodiceCampoBed,
                    CodOggetto = t._CodOggetto,
                    IsNew = t.IsNew,
                    NomeCampoBus = t.NomeCampoBus,
                    ProgressivoTipo = t.ProgressivoTipo,
                    Registro = t.Registro,
                    Serie = t.Serie
                };
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetCorpoBF");
                return null;
            }
        }

        private static ClsCorpoAssociazioneCategoriaGestionale GetCorpoDB(BUS_Link_CampiOggetto_CampiCategoria t,string sFiltrowhere)
        {
            return GetCorpoDB(t, sFiltrowhere, false);
        }

        /// <summary>
        /// The instance is built with a null sender, so senderPerGestore is null. With bToLower
        /// set, NomeCampoBus is lowercased, and a null NomeCampoBus then throws, so the catch
        /// returns null.
        /// </summary>
        private static ClsCorpoAssociazioneCategoriaGestionale GetCorpoDB(BUS_Link_CampiOggetto_CampiCategoria t, string sFiltrowhere, bool bToLower)
        {
            try
            {
                ClsCorpoAssociazioneCategoriaGestionale res
                     = new ClsCorpoAssociazioneCategoriaGestionale(null);
                res._AziendaBusiness = t.AziendaBusiness;
                res._CodCategoria = t.CodCategoria;
                res._CodiceCampoBed = t.CodiceCampoBed;
                res._CodOggetto = t.CodOggetto;
                res._NomeCampoBus = t.NomeCampoBus;
                res._IsNew = t.IsNew;
                res._NomeCampoBus = t.NomeCampoBus;
                if (bToLower) {
                    res._NomeCampoBus = res._NomeCampoBus.ToLower();
                }
                res._ProgressivoTipo = t.ProgressivoTipo;
                res._Registro = t.Registro;
                res._Serie = t.Serie;
                res._FiltroWhere = sFiltrowhere;
                return res;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetCorpoDB");
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Never returns null for a row that is missing: it returns an empty object whose fields
        /// are all null, so check a key field to tell the two apart.
        /// </summary>
        public static ClsCorpoAssociazioneCategoriaGestionale GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
        {
            try
            {
                // res is built before the lookup, so a missing row returns this empty instance,
                // while an exception returns null.
                ClsCorpoAssociazioneCategoriaGestionale res
                     = new ClsCorpoAssociazioneCategoriaGestionale(null);
                BUS_Link_CampiOggetto_CampiCategoria campo = BUS_Link_CampiOggetto_CampiCategoria.GetByPk(par_AziendaBusiness,
                                                                                                        par_CodOggetto,
                                                                                                        par_ProgressivoTipo,
                                                                                                        par_CodCategoria,
                                                                                                        par_CodiceCampoBed,
                                                                                                        par_Serie,
                                                                                                        par_Registro);
                if (!(campo == null))
                {
                    res._AziendaBusiness = campo.AziendaBusiness;
                    res._CodCategoria = campo.CodCategoria;
                    res._CodiceCampoBed = campo.CodiceCampoBed;
                    res._CodOggetto = campo.CodOggetto;
                    res._IsNew = campo.IsNew;
                    res._NomeCampoBus = campo.NomeCampoBus;
                    res._ProgressivoTipo = campo.ProgressivoTipo;
                    res._Registro = campo.Registro;
                    res._Serie = campo.Serie;
                }
                return res;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// si inizializza leggendo i dati dal database della Business
        /// </summary>
        /// <returns></returns>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetByTestata(object par_AziendaBusiness,
                                                                                    object par_CodOggetto,
                                                                                    object par_CodCategoria,
                                                                                    object par_ProgressivoTipo,
                                                                                    object par_Serie,
                                                                                    object par_Registro,
                                                                                    string par_FiltroWhere)
        {
            // Forwards false, so NomeCampoBus keeps the case it has in the database.
            return GetByTestata(par_AziendaBusiness,par_CodOggetto,par_CodCategoria,par_ProgressivoTipo,par_Serie,par_Registro,par_FiltroWhere,false);
        }

        /// <summary>
        /// si inizializza leggendo i dati dal database della Business
        /// </summary>
        /// <returns></returns>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetByTestata(object par_AziendaBusiness,
                                                                                    object par_CodOggetto,
                                                                                    object par_CodCategoria,
                                                                                    object par_ProgressivoTipo,
                                                                                    object par_Serie,
                                                                                    object par_Registro,
                                                                                    string par_FiltroWhere, 
                                                                                    bool bTolower)
        {
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection results = new CorpoAssociazioneCategoriaGestionale_Collection();
                // The filter string is not sent to the model query; it is only copied into each
                // result's FiltroWhere.
                BUS_Link_CampiOggetto_CampiCategoria_Collection allrecords = BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(par_AziendaBusiness,
                                                                                                                                                par_CodOggetto,
                                                                                                                                                par_CodCategoria,
                                                                                                                                                par_ProgressivoTipo,
                                                                                                                                                par_Registro,
                                                                                                                                                par_Serie);
                // A null from the model layer gives an empty collection, while an exception gives
                // null.
                if (allrecords == null) { return results; }
                foreach (BUS_Link_CampiOggetto_CampiCategoria p in allrecords)
                {
                    results.Add(GetCorpoDB(p,par_FiltroWhere,bTolower));
                }
                return results;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "GetByTestata");
                return null;
            }
        }
    }

    /// <summary>
    /// Result list for the readers above; the paging total is never set by the methods shown, so it
    /// stays 0 for collections built there.
    /// </summary>
    [Serializable]
    public class CorpoAssociazioneCategoriaGestionale_Collection : List<ClsCorpoAssociazioneCategoriaGestionale>
    {
        private int _totaleRighePerPaginazione;

        public CorpoAssociazioneCategoriaGestionale_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

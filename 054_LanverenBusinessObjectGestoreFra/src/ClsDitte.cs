/*
 * ClsDitte maps rows of the Lanveren.Model.DB.Ditte table to plain Codice/Descrizione objects and
 * sends reads, validation, inserts, updates and deletes through that data layer. Each read fetches
 * a DB collection, converts every row with GetDitteGestitiByDB and returns the nested
 * Ditte_Collection; on an exception it logs through ClsException and returns null. Writes go the
 * other way: ValorizzaRecordDittaByDB builds a new DB record from the current Codice and
 * Descrizione, so those must be set before Insert, Update, Delete or Valida. Delete runs
 * ValidaDelete, then a cascading DB delete, then removes the ditta's documents in every category.
 * SetDitte and SetDitta put their deletes and inserts into one transaction and leave the "DEFAULT"
 * code alone.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsDitte:Cls_Base
    {
        #region COSTANTI
        private const string NomeClasse = "ClsDitte";
        #endregion 
        #region Fields

        /// <summary>
        /// Static, so one value is shared by every ClsDitte instance.
        /// </summary>
        public static object senderStatico = null;
        /// <summary>
        /// Primary key of the record. Valida, ValidaDelete and SetDitte call methods on it without
        /// a null check, so it must be set before they run.
        /// </summary>
        private String codice;
        private String descrizione;

       
        #endregion 

        #region Constructors

        public ClsDitte()
            : base()
        {
         
        }
        
        public ClsDitte(object sender) : base(sender)
        {
        }

        public ClsDitte(string codice, string descrizione)
            : base()
        {
            // Assigned through the properties; the base is built with its parameterless
            // constructor, so no sender is passed on.
            this.Codice = codice;
            this.Descrizione = descrizione;
        }

        #endregion //Constructors

        #region Properties

        public String Codice
        {
            get
            {
                return this.codice;
            }
            set
            {
                this.codice = value;
            }
        }

        public String Descrizione
        {
            get
            {
                return this.descrizione;
            }
            set
            {
                this.descrizione = value;
            }
        }

        #endregion //Properties

        //*** BUSINESS

        public Ditte_Collection GetCollectionForUtenteCorrente()
        {
            try
            {

                // The data layer filters by ClsFramework.Login, the login held by the framework.
                // Callers must handle a null result (exception, already logged) as well as an
                // empty collection (no rows).
                Lanveren.Model.DB.Ditte_Collection tblDitteCollection = Lanveren.Model.DB.Ditte.GetCollectionForUtenteCorrente(ClsFramework.Login);
                Ditte_Collection listaDitte = new Ditte_Collection();
                foreach (Lanveren.Model.DB.Ditte ditteDB in tblDitteCollection)
                {
                    listaDitte.Add(GetDitteGestitiByDB(ditteDB));
                }
                return listaDitte;
            }
            catch( Exception ex )
            {
                ClsException.GestException(ex.ToString(),enumErrorType.ERRORE,"GetCollectionForUtenteCorrente");
                return null;
            }
        }

        public Ditte_Collection GetListaDittePerUtente()
        {
            try
            {

                // Same convert-and-wrap pattern as GetCollectionForUtenteCorrente, over a
                // different data-layer query that is also keyed on ClsFramework.Login.
                Lanveren.Model.DB.Ditte_Collection tblDitteCollection = Lanveren.Model.DB.Ditte.GetListaDittePerUtente(ClsFramework.Login);
                Ditte_Collection listaDitte = new Ditte_Collection();
                foreach (Lanveren.Model.DB.Ditte ditteDB in tblDitteCollection)
                {
                    listaDitte.Add(GetDitteGestitiByDB(ditteDB));
                }
                return listaDitte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaDittePerUtente");
                return null;
            }
        }

        public Ditte_Collection GetAssociabiliForDbBusinessCollection(string idAziendaBusiness)
        {
            try
            {

                // idAziendaBusiness is passed unchanged to the data layer; the parameterless
                // overload below runs the same query without it.
                Lanveren.Model.DB.Ditte_Collection tblDitteCollection = Lanveren.Model.DB.Ditte.GetAssociabiliForDbBusinessCollection(idAziendaBusiness);
                Ditte_Collection listaDitte = new Ditte_Collection();
                foreach (Lanveren.Model.DB.Ditte ditteDB in tblDitteCollection)
                {
                    listaDitte.Add(GetDitteGestitiByDB(ditteDB));
                }
                return listaDitte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAssociabiliForDbBusinessCollection");
                return null;
            }
        }

        public Ditte_Collection GetAssociabiliForDbBusinessCollection()
        {
            try
            {

                Lanveren.Model.DB.Ditte_Collection tblDitteCollection = Lanveren.Model.DB.Ditte.GetAssociabiliForDbBusinessCollection();
                Ditte_Collection listaDitte = new Ditte_Collection();
                foreach (Lanveren.Model.DB.Ditte ditteDB in tblDitteCollection)
                {
                    listaDitte.Add(GetDitteGestitiByDB(ditteDB));
                }
                return listaDitte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAssociabiliForDbBusinessCollection");
                return null;
            }
        }

        public Ditte_Collection GetAllCollection()
        {
            try
            {

                // Every row in the table, with no login filter.
                Lanveren.Model.DB.Ditte_Collection tblDitteCollection = Lanveren.Model.DB.Ditte.GetAllCollection();
                Ditte_Collection listaDitte = new Ditte_Collection();
                foreach (Lanveren.Model.DB.Ditte ditteDB in tblDitteCollection)
                {
                    listaDitte.Add(GetDitteGestitiByDB(ditteDB));
                }
                return listaDitte;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public ClsDitte GetByPK(object codice)
        {
            try
            {
                // The result is null both when no row has this key and when the lookup throws, so
                // null alone does not tell the two cases apart.
                Lanveren.Model.DB.Ditte dte = Lanveren.Model.DB.Ditte.GetByPk(codice);

            
                if (dte != null)
                    return GetDitteGestitiByDB(dte);
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }

        /// <summary>
        /// Runs every check and does not stop at the first failure. Each failure appends its
        /// message and a newline to err, so one call can report several problems. Example: a
        /// 16-character code that already exists adds two messages and returns false. There is no
        /// try/catch, so a null Codice or Descrizione throws to the caller.
        /// </summary>
        public bool Valida(ref string err)
        {
            bool bValida = true;

            if (this.codice.ToString().Length > 15)
            {
                err = err + clsErrori.GetErrorDescription(enumErrore.Err_Create_NomeDitta) + System.Environment.NewLine;
                bValida = false;
            }
            // Rejects any code that already has a row, so Valida fits creating a record, not
            // updating an existing one.
            if (Lanveren.Model.DB.Ditte.GetByPk(this.codice) != null)
            {
                err = err + clsErrori.GetErrorDescription(enumErrore.Err_Create_CodiceCategoriaEsistente) + System.Environment.NewLine;
                bValida = false;
            }
            // Descriptions must also be unique. The lookup goes to the database, as the key check
            // above does.
            if (Lanveren.Model.DB.Ditte.GetByDescrizione(this.descrizione) != null)
            {
                err = err + clsErrori.GetErrorDescription(enumErrore.Err_Create_NomeDittaEsistente) + System.Environment.NewLine;
                bValida = false;
            }
            if (this.descrizione.Trim() == "")
            {
                err = err + clsErrori.GetErrorDescription(enumErrore.Err_Create_DescrizioneDitta) + System.Environment.NewLine;
                bValida = false;
            }
            if (this.codice.Trim() == "")
            {
                err = err + clsErrori.GetErrorDescription(enumErrore.Err_Create_CodiceDitta) + System.Environment.NewLine;
                bValida = false;
            }
            return bValida;
        }

        public bool CreaDittaImpInformatica(string CodiceDittaBusFile, string CodiceDittaBusiness, string idBdAzienda, ref string err)
        {
            try
            {
                // Exceptions are appended to err instead of being logged through ClsException, so
                // the caller must read err to see them.
                return Lanveren.Model.DB.Ditte.CreaDittaImpInformatica(CodiceDittaBusFile, CodiceDittaBusiness, idBdAzienda, ref err);
            }
            catch (Exception ex)
            {
                err = err + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }

        public bool bInsertCopiaDiritti(string DittaMaster, ref string err)
        {
            try
            {
                // Validation messages go into the same err string that the data layer and the
                // catch below append to.
                if (!Valida(ref err)) return false;

                Lanveren.Model.DB.Ditte dte = this.ValorizzaRecordDittaByDB();
                // The insert and the rights copy are separate calls. A false from DuplicaDiritti
                // therefore arrives after the new row has already been inserted.
                dte.Insert();
                
                return Lanveren.Model.DB.Ditte.DuplicaDiritti(dte.Codice, DittaMaster, ref err);
            }
            catch (Exception ex)
            {
                err = err + ex.ToString() + System.Environment.NewLine;
                return false;
            }
        }
            
        public int Insert()
        {
            try
            {
                // Returns the data layer's int result, or 0 after logging if building or inserting
                // the record throws.
                return this.ValorizzaRecordDittaByDB().Insert(); ;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        public int Update()
        {
            try
            {
                // The record is built fresh from Codice and Descrizione, not loaded first, so the
                // row updated is the one whose key equals the current Codice.
                return this.ValorizzaRecordDittaByDB().Update(); ;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
        /// <summary>
        /// Verifica che la ditta non sia la DEFAULT e non sia quella in cui si stia lavorando
        /// </summary>
        /// <returns>V = cancellazione consentita, F = negata</returns>
        public bool ValidaDelete()
        {
            // Comparisons are trimmed and upper-cased, so " default " is refused like "DEFAULT".
            // Checks run in order: the DEFAULT code, the ditta in ClsFramework.CodiceDitta, then
            // lots with status "F" and "C". Each refusal logs its own message and returns false.
            if (this.codice.Trim().ToUpper() == "DEFAULT")
            {
                ClsException.GestException("Non è possibile cancellare la  ditta DEFAULT", enumErrorType.ERRORE, "ValidaDelete");
                return false;

            }
            if (this.codice.Trim().ToUpper() == ClsFramework.CodiceDitta.Trim().ToUpper())
            {

                ClsException.GestException("Non è possibile cancellare la Ditta che si sta attualmente usando!", enumErrorType.ERRORE, "ValidaDelete");
                return false;
            }

            // Lot existence is checked by this ditta's code and one status letter at a time.
            if(ClsASLottiTestata.EsistenzaByCodiceDittaBusinessStato(this.codice, "F"))
            {
                ClsException.GestException("La ditta possiede dei lotti firmati. Cancellazione non possibile.", enumErrorType.ERRORE, "ValidaDelete");

                return false;
            }
            if (ClsASLottiTestata.EsistenzaByCodiceDittaBusinessStato(this.codice, "C"))
            {
                ClsException.GestException("La ditta possiede dei lotti chiusi. Cancellazione non possibile.", enumErrorType.ERRORE, "ValidaDelete");

                return false;
            }


            return true;
        }

        /// <summary>
        /// Returns false when ValidaDelete refuses, as it does for a failure during the delete
        /// itself.
        /// </summary>
        public bool Delete()
        {
            // Document cleanup runs only after the cascading delete of the ditta record has
            // succeeded.
            try
            {
                if (ValidaDelete())
                {
                    // If DeleteCascading returns false, no documents are touched and that false is
                    // returned.
                    bool canDelete = this.ValorizzaRecordDittaByDB().DeleteCascading();

                    if (canDelete)
                    {
                        List<Documento> livLottiDocCancella = new List<Documento>();
                        TestaCategoria testaCatCancella = new TestaCategoria(this);
                        // When the category list is null, no documents are collected, and
                        // CancellaListaDocumentiDitta is still called with an empty list.
                        List<TestaCategoria> listaTestataCategoria = ClsCategoria.GetTestateOrderBy("Descrizione");
                        if (listaTestataCategoria != null)
                        {
                            foreach (TestaCategoria tCat in listaTestataCategoria)
                            {
                                List<int> listaIdDocCancella = new List<int>();

                                // Preleva tutti i documenti riferiti alla ditta nella categoria
                                if (tCat.Codice != null)
                                {
                                    // Categories without a Codice are skipped. For the others,
                                    // each returned document id is paired with the category code
                                    // so the whole batch can be removed in one call.
                                    listaIdDocCancella = ClsDocumento.GetAllListaDocumentiByCodDitta(tCat.Codice.Value, this.Codice);
                                    if (listaIdDocCancella != null)
                                    {
                                        foreach (int idDoc in listaIdDocCancella)
                                        {
                                            livLottiDocCancella.Add(new Documento(tCat.Codice.Value, idDoc));
                                        }
                                    }
                                }
                            }
                        }

                        string messaggio;
                        // canDelete is overwritten here. The method can therefore return false
                        // even though the ditta row is already gone; in that case the returned
                        // message is logged.
                        canDelete = ClsDocumento.CancellaListaDocumentiDitta(livLottiDocCancella, true, out messaggio, this.codice);

                        if (!canDelete)
                        {
                            ClsException.GestException("Attenzione la ditta è stata eliminata, ma non tutti i fi le sono stati cancellati" + System.Environment.NewLine + messaggio, enumErrorType.ERRORE, "Delete");
                        }
                    }

                    return canDelete;
                }
                else
                {
                    return false;
                }
                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return false;
            }
        }

        private ClsDitte GetDitteGestitiByDB(Lanveren.Model.DB.Ditte ditteDB)
        {
            try
            {
                // Copies only Codice and Descrizione into a new ClsDitte built with the
                // parameterless constructor, so the caller's sender is not carried over.
                return new ClsDitte()
                {
                    Codice = ditteDB.Codice,
                    Descrizione = ditteDB.Descrizione,
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDitteGestitiByDB");
                return null;
            }
        }

        private Lanveren.Model.DB.Ditte ValorizzaRecordDittaByDB()
        {
            try
            {
                // A new, unsaved record on each call. Insert, Update and DeleteCascading all act
                // on the key taken from Codice.
                return new Lanveren.Model.DB.Ditte()
                {
                    Descrizione = this.Descrizione,
                    Codice = this.Codice
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordDittaByDB");
                return null;
            }
        }

        #region Proprietà ereditarie da Ditta
        /// <summary>
        /// Replaces the whole table apart from "DEFAULT". Every existing row except DEFAULT is
        /// deleted and every list entry except DEFAULT is inserted, all in one
        /// TnetSql.ExecuteTransaction. Example: table {DEFAULT, A, B} and list {A, C} gives deletes
        /// of A and B, inserts of A and C, and ends as {DEFAULT, A, C}. Unlike ValidaDelete, the
        /// DEFAULT comparison here is case-sensitive.
        /// </summary>
        public bool SetDitte(List<ClsDitte> lst)
        {
            bool result = true;
            try
            {
                Lanveren.Model.DB.Ditte_Collection all = Lanveren.Model.DB.Ditte.GetAllCollection();

                TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();

                if (all != null)
                {
                    foreach (Lanveren.Model.DB.Ditte dte in all)
                    {
                        if (!dte.Codice.Equals("DEFAULT"))
                        {
                            cmds.AddCommand(dte.GetDeleteCommand());
                        }
                    }
                }

                // Duplicate codes in lst produce duplicate inserts in the same transaction;
                // IsEsistente can detect them beforehand. A null Codice throws here, and the catch
                // returns false.
                foreach (ClsDitte tr in lst)
                {
                    if (!tr.Codice.Equals("DEFAULT"))
                    {
                        Lanveren.Model.DB.Ditte dte = new Lanveren.Model.DB.Ditte();

                        dte.Codice = tr.Codice;
                        dte.Descrizione = tr.Descrizione;

                        cmds.AddCommand(dte.GetInsertCommand());
                    }

                }
                TnetSql.ExecuteTransaction(cmds);

            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDitte");
            }
            return result;
        }

        public bool SetDitta(ClsDitte ditta)
        {
            bool result = true;
            try
            {
                // Upsert by delete then insert inside one transaction, so the row is never missing
                // between the two steps. The DEFAULT row is neither deleted nor inserted.
                Lanveren.Model.DB.Ditte dte = Lanveren.Model.DB.Ditte.GetByPk(ditta.Codice);

                TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();

                if (dte != null)
                {
                    if (!dte.Codice.Equals("DEFAULT"))
                    {
                        cmds.AddCommand(dte.GetDeleteCommand());
                    }

                }
                if (!"DEFAULT".Equals(ditta.Codice))
                {
                    Lanveren.Model.DB.Ditte ditte = new Lanveren.Model.DB.Ditte();
                    ditte.Codice = ditta.Codice;
                    ditte.Descrizione = ditta.Descrizione;
                    cmds.AddCommand(ditte.GetInsertCommand());
                }
                TnetSql.ExecuteTransaction(cmds);
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDitta");
            }
            return result;
        }

        /// <summary>
        /// Returns true even when no row exists; ditte is then an empty ClsDitte with null fields.
        /// The null assigned in the catch is overwritten below, so the out value is always a
        /// ClsDitte instance, and false marks the exception.
        /// </summary>
        public bool GetDitta(string codice, out ClsDitte ditte)
        {
            bool reValue = false;
            ClsDitte e = new ClsDitte();
            try
            {
                Lanveren.Model.DB.Ditte dte = Lanveren.Model.DB.Ditte.GetByPk(codice);
                if (dte != null)
                {
                    e.Codice = dte.Codice;
                    e.Descrizione = dte.Descrizione;
                }
                reValue = true;
            }
            catch (Exception ex)
            {
                reValue = false;
                ditte = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDitta");
            }
            ditte = e;
            return reValue;
        }

        /// <summary>
        /// A null collection from the data layer gives true with an empty list. An exception gives
        /// false with a null list.
        /// </summary>
        public bool GetDitte(out List<ClsDitte> lst)
        {
            bool reValue = false;
            List<ClsDitte> lista = new List<ClsDitte>();
            try
            {
                Lanveren.Model.DB.Ditte_Collection al = new Lanveren.Model.DB.Ditte_Collection();
                al = Lanveren.Model.DB.Ditte.GetAllCollection();
                if (al != null)
                {
                    foreach (Lanveren.Model.DB.Ditte dte in al)
                    {
                        ClsDitte ditte = new ClsDitte();
                        ditte.Codice = dte.Codice;
                        ditte.Descrizione = dte.Descrizione;

                        lista.Add(ditte);
                    }
                }
                reValue = true;
            }
            catch (Exception ex)
            {
                reValue = false;
                lista = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDitte");
            }
            lst = lista;
            return reValue;
        }

        /// <summary>
        /// Leaves out only the row whose Codice equals ditta exactly; string != is ordinal and
        /// case-sensitive.
        /// </summary>
        public bool GetDitteTranneCorrente(String ditta, out List<ClsDitte> lst)
        {
            bool reValue = false;
            List<ClsDitte> lista = new List<ClsDitte>();
            try
            {
                Lanveren.Model.DB.Ditte_Collection al = new Lanveren.Model.DB.Ditte_Collection();
                al = Lanveren.Model.DB.Ditte.GetAllCollection();
                if (al != null)
                {
                    foreach (Lanveren.Model.DB.Ditte dte in al)
                    {
                        if (dte.Codice != ditta)
                        {
                            ClsDitte ditte = new ClsDitte();
                            ditte.Codice = dte.Codice;
                            ditte.Descrizione = dte.Descrizione;
                            lista.Add(ditte);
                        }
                    }
                }
                reValue = true;
            }
            catch (Exception ex)
            {
                reValue = false;
                lista = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDitteTranneCorrente");
            }
            lst = lista;
            return reValue;
        }

        /// <summary>
        /// Returns true as soon as any Codice appears more than once, by counting matches for each
        /// element against the whole list. Example: {A, B, A}: at i = 0 the count is 2, so true.
        /// Two null codes count as a duplicate. A null list throws, is logged, and gives false.
        /// </summary>
        public bool IsEsistente(List<ClsDitte> lstDitte)
        {
            bool reValue = false;
            try
            {
                for (int i = 0; i < lstDitte.Count; i++)
                {
                    int numeroVoltePresente = 0;
                    for (int j = 0; j < lstDitte.Count; j++)
                    {
                        if (lstDitte[i].Codice == lstDitte[j].Codice)
                        {
                            numeroVoltePresente++;
                        }
                    }
                    if (numeroVoltePresente > 1)
                    {
                        reValue = true;
                        return reValue;
                    }

                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsEsistente");
            }
            return reValue;
        }

        public bool Elimina(String ditta)
        {
            bool result = true;
            try
            {
                // Deletes the single row with no ValidaDelete and no document cleanup. When no row
                // has this code, calling Delete on the null result throws, and the method logs it
                // and returns false.
                Lanveren.Model.DB.Ditte.GetByPk(ditta).Delete();                
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Elimina");
            }
            return result;
        }
        #endregion Proprietà ereditarie da Ditta


        #region GESTIONE NESTED CLASSES

        //CLASSE Ditte_Collection POPOLATA DI OGGETTI Ditte
        [Serializable]
        public class Ditte_Collection : List<ClsDitte>
        {
            //*CONSTRUCTORS
            public Ditte_Collection()
            {
                
            }

            //*PROPERTIES
            private Int32 _totaleRighePerPaginazione;
            /// <summary>
            /// Total row count for paging. The collections built in this class leave it at 0.
            /// </summary>
            public Int32 TotaleRighePerPaginazione
            {
                get
                {
                    return this._totaleRighePerPaginazione;
                }
                set
                {
                    this._totaleRighePerPaginazione = value;
                }
            }
        }

        #endregion GESTIONE NESTED CLASSES
    }
}

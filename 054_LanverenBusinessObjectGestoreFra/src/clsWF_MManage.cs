/*
 * Holds one editable workflow model in three lists: ocol_Testa, ocol_T_Cat, and ocol_Corpo, where
 * each row also has its own oCorpo_Cat list. Apri loads the model and subscribes to
 * PropertyChanged on every element, so edits raise the _isNew, _isChange and _isChangeAttivita
 * flags that callers read. Salva first runs testPreSalva, which runs testPreSalvaRiga on each row,
 * and then queues delete and insert commands into one TnetSqlCommandCollection handed to
 * TnetSql.ExecuteTransaction. Unsaved rows carry codice values below 1 and are renumbered from
 * WF_Mod_Corpo.GetMax()+1 at save, with matching padreId values rewritten. A parallel task path
 * (ApriTask, SalvaTask, RipristinaTask) works on the single row at ocol_Corpo[0], stored with
 * CodiceWmt -99999, and the remaining methods build combobox lists and run stored procedures.
 */
namespace Lanveren.BusinessObject.GestoreFramework {
    using Lanveren.BusinessObject.Utilities.Utility;
    using Lanveren.Model.DB;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// The class implements IDisposable only to detach its PropertyChanged handlers. The
    /// constructor leaves the three lists null, so Init or Ripristina must run before any method
    /// that reads them.
    /// </summary>
    public class clsWF_MManage : Cls_Base, IDisposable {
        /// <summary>
        /// Static, so it is shared by every instance. The combobox builders pass it as the
        /// constructor argument of TestaCategoria, ClsGruppi and ClsWF_Email. It is never assigned
        /// in this class.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Apri appends one element here. testPreSalvaRiga reads element 0, while Salva and
        /// testPreSalva end up working on the last element.
        /// </summary>
        public List<clsWF_MTesta> ocol_Testa;
        public List<clsWF_MTesta_Categorie> ocol_T_Cat;
        /// <summary>
        /// Rows of the model. Rows added through NuovoRiga get a negative codice until Salva gives
        /// them a database code, and padreId links a row to the codice of another row, with 0
        /// meaning it hangs from the header.
        /// </summary>
        public List<clsWF_MCorpo> ocol_Corpo;
        /// <summary>
        /// The current header object. Apri and Salva set it, and Dispose uses it to detach the
        /// header handler.
        /// </summary>
        private clsWF_MTesta oTesta;
        /// <summary>
        /// Only Dispose reads this field; nothing in this class assigns it.
        /// </summary>
        public clsWF_MTesta_Categorie oTesta_Cat;
        /// <summary>
        /// NuovoRiga sets this to the row it has just prepared.
        /// </summary>
        public clsWF_MCorpo oCorpo;
        /// <summary>
        /// Snapshot of a row, taken by EditRiga or ApriTask, that RipristinaRiga and RipristinaTask
        /// copy back. When it is null, the restore methods treat the row as new and drop it.
        /// </summary>
        public clsWF_MCorpo oCorpoCopy;
        /// <summary>
        /// Selects the insert path in Salva and SalvaTask, which gives new codes from GetMax and
        /// queues no deletes.
        /// </summary>
        private bool _isNew;
        private bool _isChange;
        /// <summary>
        /// Raised for changes to rows or row categories. Changes to the header or its categories
        /// raise only _isChange.
        /// </summary>
        private bool _isChangeAttivita;

        /// <summary>
        /// Classe di business modello framework
        /// </summary>
        public clsWF_MManage() {
        }
/// <summary>
/// Creates empty lists and changes no flags. It is needed before NuovoRiga, Apri or the validators,
/// which use the lists without a null check.
/// </summary>
public void Init(){
                this.ocol_Testa     = new List<clsWF_MTesta>();
                this.ocol_T_Cat     = new List<clsWF_MTesta_Categorie>();
                this.ocol_Corpo     = new List<clsWF_MCorpo>();
}
        #region Proprietà

    public bool isNew{
        get {return _isNew;}
    }
    public bool isChange{
        get {return _isChange;}
    }
   /// <summary>
   /// Unlike the other two flags, this one can also be set from outside.
   /// </summary>
   public bool isChangeAttivita{
        get {return _isChangeAttivita  ;}
        set {_isChangeAttivita= value;}
    }
        #endregion
        #region Metodi Modelli
        /// <summary>
        /// Only the header category list is replaced. ocol_Testa and ocol_Corpo keep whatever they
        /// hold, so call Ripristina first to start from an empty model. With _isNew set, the next
        /// Salva gives fresh codes to the header, rows and categories.
        /// </summary>
        public void Nuovo() {
            this.ocol_T_Cat = new List<clsWF_MTesta_Categorie>();
            this._isNew     = true;
            this._isChange  = true;
        }
        /// <summary>
        /// Restituisce un oggetto per creare una nuova riga nel galem
        /// </summary>
        public void NuovoRiga() {
            // No row is created here: the method takes the last element already in ocol_Corpo and
            // prepares it as the new row. With an empty list, only the flags change.
            if (this.ocol_Corpo.Count > 0) {
                int nNewRiga = 0;
                // nNewRiga becomes the highest nRiga plus one, starting from 0 so it is never
                // negative. For example, rows with nRiga 1, 4 and 2 give 5; the scan includes the
                // last row itself.
                foreach (clsWF_MCorpo oItem in this.ocol_Corpo) {
                    if (nNewRiga <= oItem.nRiga) {
                        nNewRiga = oItem.nRiga + 1;
                    }
                }
                this.oCorpo = this.ocol_Corpo[(this.ocol_Corpo.Count) - 1];
                // Subscribing here makes later edits to the new row raise both change flags
                // through oCorpo_PropertyChanged.
                this.oCorpo.PropertyChanged += new PropertyChangedEventHandler(this.oCorpo_PropertyChanged);
                // The temporary code is minus the list size, so the third row gets -3. Values
                // below 1 are what Salva uses to recognise rows that still need a database code.
                this.oCorpo.codice    = (this.ocol_Corpo.Count) * -1;
                this.oCorpo.nRiga     = nNewRiga;
                this.oCorpo.deleted   = false;
                this.oCorpo.created   = true;
            }
            // Clearing the snapshot makes RipristinaRiga remove this row rather than restore it.
            this.oCorpoCopy     = null;
            this._isChange      = true;
            _isChangeAttivita   = true;
        }
        /// <summary>
        /// Imposta una riga come cancellata
        /// </summary>
        /// <param name="oCorpo">Riga da eliminare</param>
        public void EliminaRiga(clsWF_MCorpo oCorpo) {
            // Soft delete: the row stays in ocol_Corpo. Salva skips deleted rows when inserting,
            // and on an existing model every old row record is deleted first, so the row
            // disappears from the database on the next save.
            oCorpo.deleted      = true;
            this._isChange      = true;
            _isChangeAttivita   = true;
        }
        /// <summary>
        /// Elimina categoria dalla testata
        /// </summary>
        public void EliminaTestataCategoria() {
            // Only the flag is raised; the caller edits ocol_T_Cat itself.
            this._isChange = true;
        }
        public void NuovaTestataCategoria() {
            this._isChange = true;
        }
        /// <summary>
        /// Clone dell'elemento selezionato
        /// </summary>
        /// <param name="nElement"></param>
        public void EditRiga(int nElement) {
            // Clone provides the snapshot, replacing the empty instance from the first assignment.
            // If nElement is out of range, the indexer throws, the error is logged, and oCorpoCopy
            // keeps that empty instance rather than null.
            try {
                oCorpoCopy = new clsWF_MCorpo();
                oCorpoCopy = (clsWF_MCorpo)this.ocol_Corpo[nElement].Clone();
            }
            catch(Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("EditRiga: " + ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"EditRiga");
            }
        }
        /// <summary>
        /// Ripristina l'elementi di business di una riga, se è clone significa
        /// che è un riga nuova da cancellare perchè non salvata.
        /// </summary>
        /// <param name="nElement"></param>
        public void RipristinaRiga(int nElement) {
            try {
                // An index outside the list makes the method do nothing.
                if ((nElement >= 0) && (this.ocol_Corpo.Count > nElement)) {
                    // No snapshot means the row came from NuovoRiga and was never opened with
                    // EditRiga, so restoring it means removing it.
                    if (oCorpoCopy == null) {
                        this.ocol_Corpo.RemoveAt(nElement);
                    } else {
                        // Field-by-field copy back from the snapshot. Fields not listed here, such
                        // as codice, deleted, created and CodiceWmt, keep their current values.
                        ocol_Corpo[nElement].codGruppo      = oCorpoCopy.codGruppo          ;
                        ocol_Corpo[nElement].descrAtt       = oCorpoCopy.descrAtt           ;
                        ocol_Corpo[nElement].email          = oCorpoCopy.email              ;
                        ocol_Corpo[nElement].flgAbiliNote   = oCorpoCopy.flgAbiliNote       ;
                        ocol_Corpo[nElement].flgCancPrevTask= oCorpoCopy.flgCancPrevTask    ;
                        ocol_Corpo[nElement].flgDistattivo  = oCorpoCopy.flgDistattivo      ;
                        ocol_Corpo[nElement].flgChiusura    = oCorpoCopy.flgChiusura        ;
                        ocol_Corpo[nElement].flgDocuFull    = oCorpoCopy.flgDocuFull        ;
                        ocol_Corpo[nElement].padreId        = oCorpoCopy.padreId            ;
                        ocol_Corpo[nElement].nRiga          = oCorpoCopy.nRiga              ;
                        ocol_Corpo[nElement].nome           = oCorpoCopy.nome               ;
                        ocol_Corpo[nElement].ggScosData1    = oCorpoCopy.ggScosData1        ;
                        ocol_Corpo[nElement].ggScosData2    = oCorpoCopy.ggScosData2        ;
                        ocol_Corpo[nElement].nomeStoreProcedure = oCorpoCopy.nomeStoreProcedure ;

                        // The row's category list is emptied and refilled from the snapshot's
                        // oCorpo_CatClone, so categories added since EditRiga are dropped.
                        if (ocol_Corpo[nElement].oCorpo_Cat != null) {
                            ocol_Corpo[nElement].oCorpo_Cat.Clear();
                        }
                        if (oCorpoCopy.oCorpo_CatClone != null) {
                            foreach (clsWF_MCorpo_Categorie oItem in oCorpoCopy.oCorpo_CatClone) {
                                ocol_Corpo[nElement].oCorpo_Cat.Add(oItem);
                            }
                        }
                        ocol_Corpo[nElement].Clone();
                    }
                }
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("ReplaceRiga: " + ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"RipristinaRiga");
            }
        }
        /// <summary>
        /// Test di salvataggio di una riga
        /// </summary>
        /// <param name="oNewCorpo">riga del fascicolo modello da testare</param>
        /// <returns></returns>
        public bool testPreSalvaRiga(clsWF_MCorpo oNewCorpo) {
            // The row's own checks run first. Each failed rule reports through GestException and
            // returns false at once, so only the first problem is shown.
            if (!oNewCorpo.testPreSalva()) {
                return false;
            }
            // Reads ocol_Testa[0], so at least one header must be loaded. The category rules below
            // apply only when flgBloccoFascCat is false.
            if (this.ocol_Testa[0].flgBloccoFascCat == false) {//Verifico che non ci siano vincoli di categoria
                if (ocol_T_Cat.Count == 0) {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._231,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    return false;
                }
                // A single header category with CodiceTp 0 is a category that has not been filled
                // in yet, and it is reported with its own error.
                if (this.ocol_T_Cat.Count == 1 && this.ocol_T_Cat[0].CodiceTp == 0) {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._2035,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    return false;
                }
                //Verifica categorie Attività
                if (oNewCorpo.oCorpo_Cat != null) {
                    foreach (clsWF_MCorpo_Categorie oCCateg in oNewCorpo.oCorpo_Cat) {
                        // Every category of the row must have a positive codiceTp and must also
                        // appear among the header categories in ocol_T_Cat.
                        if (oCCateg.codiceTp <= 0) {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._2996,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                            return false;
                        }
                        if (this.ocol_T_Cat.Exists((Predicate<clsWF_MTesta_Categorie>)(x => x.CodiceTp == oCCateg.codiceTp)) == false) {
                            string sCategorie = TestataProspettiva.GetByPk(oCCateg.codiceTp).Descrizione;
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._2327,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE,new string[1]{ oNewCorpo.descrAtt});
                            return false;
                        }
                    }
                }
            }
            // A nonzero padreId must equal the codice of some row in ocol_Corpo. With rows -1 and
            // -2, a padreId of -1 passes and a padreId of 7 fails with _1462. The check is skipped
            // when the list has only one row.
            if (ocol_Corpo.Count> 1 && oNewCorpo.padreId != 0) {
                bool bExists = false;
                foreach (clsWF_MCorpo oC in ocol_Corpo) {
                    if (oNewCorpo.padreId == oC.codice) {
                        bExists = true;
                    }
                }
                if (!bExists) {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._1462,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                    return false;
                }
            }
            //Check dl padreId non uguale al codice attività
            if (ocol_Corpo.Count > 0 && oNewCorpo.padreId == oNewCorpo.codice && oNewCorpo.codice != -1) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._1058,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);
                return false;
            }
            //Verifico che non ci sia già un attività di tipo chiusura
            if (oNewCorpo.flgChiusura) {
                foreach (clsWF_MCorpo ocol in ocol_Corpo) {
                    if (ocol.flgChiusura) {
                        if (oNewCorpo.codice != ocol.codice && !oNewCorpo.deleted && !ocol.deleted) {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._552,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                            return false;
                        }
                    }
                }
            }
            //Verifico che non ci sia un attività collegata alla testata (padreId==0)
            bool bPadre = false;
            // At least one row, deleted or not, must have padreId 0. testPreSalva adds the
            // stricter rule of exactly one non-deleted root.
            foreach (clsWF_MCorpo oC in ocol_Corpo) {
                if (oC.padreId == 0) {
                    bPadre = true;
                    break;
                }
            }
            if (bPadre == false) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._829,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return false;
            }
            // A row that passes is no longer marked created, so running this check changes the
            // row.
            oNewCorpo.created = false;
            return true;
        }
        public bool testPreSalva() {
            // After the loop, oC is the last header. The flgBloccoFascCat checks below dereference
            // it, so ocol_Testa must hold at least one header.
            clsWF_MTesta oC = null;
            if (ocol_Testa != null) {
                foreach (clsWF_MTesta oTmpT in ocol_Testa) {
                    oC = oTmpT;
                    if (!oC.testPreSalva()) {
                        return false;
                    }
                }
            }
            //Verifico che ci sia almeno una attività
            if (ocol_Corpo.Count == 0) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._1224,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return  false;
            }
            if (!oC.flgBloccoFascCat) {//Verifico che non ci sia nessuna categoria associata
                if (this.ocol_T_Cat == null || this.ocol_T_Cat.Count == 0) {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._845,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                    return false;
                }
            }
            if (!oC.flgBloccoFascCat) {//Verifico se le categorie sono tutte valorizzate
                foreach (clsWF_MTesta_Categorie oCCateg in this.ocol_T_Cat) {
                    if (oCCateg.CodiceTp == 0) {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._231,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        return false;
                    }
                }
            }

            // Each category is compared with the whole list, so CodiceTp values 3, 5, 3 fail on
            // the first item with _2943.
            if (ocol_T_Cat != null) {
                foreach (clsWF_MTesta_Categorie oItem in ocol_T_Cat) {
                    List<clsWF_MTesta_Categorie> ocol_T = ocol_T_Cat.FindAll(x => x.CodiceTp == oItem.CodiceTp);
                    if (ocol_T != null && ocol_T.Count > 1) {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._2943,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        return false;
                    }
                }
            }
            bool bTipoAtt = false;
            foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                //Verifico che non ci siano task figli e tipo attività chiusura selezionato
                clsWF_MCorpo oCPadre = null;
                // This finds a non-deleted row whose padreId equals the current row's codice. A
                // row that has such a row beneath it may not be a closure row.
                oCPadre = ocol_Corpo.Find(x => x.padreId == oCC.codice && x.deleted == false);
                if (oCPadre != null) {
                    if (oCC.flgChiusura) {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._1222,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                        return false;
                    }
                }
                // Every row, deleted ones included, is run through testPreSalvaRiga, which also
                // clears its created flag.
                if (!testPreSalvaRiga(oCC)) {
                    return false;
                }
                if (oCC.flgChiusura ==  true && !oCC.deleted) {
                    bTipoAtt = true; 
                }
            }
            // At least one non-deleted row must be a closure row.
            if (bTipoAtt == false) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._2819, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return false;
            }
            //Verifico che non ci siano più di una attività collegata alla testata (padreId==0)
            int nPadri = 0;
            foreach (clsWF_MCorpo oCItem in ocol_Corpo) {
                // Exactly one non-deleted row may have padreId 0. For example, a deleted root A
                // and a live root B count as 1 and pass, while two live roots fail with _829.
                if (!oCItem.deleted && oCItem.padreId == 0) {
                    nPadri++;
                }
            }
            if (nPadri != 1) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._829,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Salva nel database.
        /// </summary>
        /// <param name="bDelete">true se nella classe manager c`è solo un elemento da cancellare.</param>
        /// <returns></returns>
        public bool Salva(bool bDelete) {
            //VErifico che ci siano le categorie per la testata
            if (ocol_T_Cat != null && ocol_T_Cat.Count==0) {
                // This runs before any other validation and whatever the value of
                // flgBloccoFascCat, so an empty category list blocks every save, deletes included.
                // A null list skips the check. bDelete true queues only the delete commands below.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore._231,Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE);
                return false;
            }
            // Any exception, from GetMax, building a record or the transaction, is logged and
            // returns false with the flags unchanged.
            try {
                // Commands only pile up here; nothing reaches the database until
                // ExecuteTransaction at the end.
                TnetSqlCommandCollection oCommands = new TnetSqlCommandCollection();
                // Full validation runs once per header even when deleting. After the loop, oTesta
                // is the last header, and that header is the one written.
                foreach (clsWF_MTesta oT in ocol_Testa) {
                    oTesta = new clsWF_MTesta();
                    oTesta = oT;
                    if (!testPreSalva()){
                        return false;
                    }
                }
                // The record is built before a new code is chosen, so the insert path writes the
                // new code into wmt_Codice by hand.
                Lanveren.Model.DB.WF_Mod_Testa oWFTesta = oTesta.ValorizzaRecordByDB();
                if (this._isNew) {
                    // The new header code is one more than the stored maximum, so a maximum of 41
                    // gives 42. Every header category is given that code.
                    oTesta.Codice       = Lanveren.Model.DB.WF_Mod_Testa.GetMax() + 1;
                    oWFTesta.wmt_Codice = oTesta.Codice;
                    foreach (clsWF_MTesta_Categorie oCT in ocol_T_Cat) {
                        oCT.CodiceWmt = oTesta.Codice;
                    }
                    // Rows are numbered in list order from the row maximum plus one, deleted rows
                    // included. Children are moved before the parent's code changes: with a
                    // maximum of 100, row A -1 becomes 101, row B's padreId -1 becomes 101, and B
                    // -2 becomes 102.
                    int cod = Lanveren.Model.DB.WF_Mod_Corpo.GetMax() + 1;
                    foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                        oCC.CodiceWmt = oTesta.Codice;
                        IEnumerable<clsWF_MCorpo> oPadreS = ocol_Corpo.Where(p => p.padreId == oCC.codice );
                        if (oPadreS.Count() > 0) {
                            foreach (clsWF_MCorpo oPadre in oPadreS) {
                                oPadre.padreId = cod;
                            }
                        }
                        oCC.codice = cod;
                        cod++;
                        // Each row's categories are pointed at the row's new code.
                        if (oCC.oCorpo_Cat != null) {
                            foreach (clsWF_MCorpo_Categorie oCCateg in oCC.oCorpo_Cat) {
                                oCCateg.codiceWmc   = oCC.codice;
                            }
                        }
                    }
                //EXISTING RECORD
                } else {
                    // For an existing model, every stored record is deleted first and the model is
                    // then re-inserted whole. Deletes are queued as row categories before each
                    // row, and header categories before the header, the reverse of the insert
                    // order below.
                    foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                        Lanveren.Model.DB.WF_Mod_Corpo oWFCorpo       = oCC.ValorizzaRecordByDB();
                        oCommands.AddCommand (Lanveren.Model.DB.WF_Mod_Corpo_Categorie.GetDeleteCommandByTesta(oCC.codice));
                        oCommands.AddCommand (oWFCorpo.GetDeleteCommand());
                    }
                    oCommands.AddCommand(Lanveren.Model.DB.WF_Mod_Testa_Categorie.GetDeleteCommandByTesta(oWFTesta.wmt_Codice));
                    oCommands.AddCommand(oWFTesta.GetDeleteCommand());
                }
                // With bDelete, only the deletes run and the model is removed.
                if (!bDelete) {
                    oCommands.AddCommand(oWFTesta.GetInsertCommand());
                    if (ocol_T_Cat != null) {
                        foreach (clsWF_MTesta_Categorie oCT in ocol_T_Cat) {
                            // A CodiceWmt of 0 marks a category added after loading, and it is
                            // given the header code.
                            if (oCT.CodiceWmt == 0) {
                                oCT.CodiceWmt = oTesta.Codice;
                            }
                            Lanveren.Model.DB.WF_Mod_Testa_Categorie oWFCategT = oCT.ValorizzaRecordByDB();
                            oCommands.AddCommand(oWFCategT.GetInsertCommand());
                        }
                    }
                    // Non-deleted rows still carrying a temporary code get fresh codes from the
                    // row maximum plus one, with children's padreId rewritten. For example, a
                    // maximum of 250 turns -4 and -5 into 251 and 252. ToList takes the children
                    // before any padreId changes.
                    int cod = Lanveren.Model.DB.WF_Mod_Corpo.GetMax() + 1;
                    foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                        if (!oCC.deleted && oCC.codice < 1) {
                            IEnumerable<clsWF_MCorpo> oPadreS = ocol_Corpo.Where(p => p.padreId == oCC.codice );
                            foreach (clsWF_MCorpo oPadre in oPadreS.ToList()) {
                                oPadre.padreId = cod;
                            }
                            oCC.codice = cod;
                            cod++;
                        }
                    }
                    foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                        // Deleted rows are not re-inserted. Because their old records were deleted
                        // above, they leave the database.
                        if (!oCC.deleted) {
                            if (oCC.CodiceWmt == 0) {
                                oCC.CodiceWmt = oTesta.Codice;
                            }
                            if (oCC.codice < 1) {
                                IEnumerable<clsWF_MCorpo> oPadreS = ocol_Corpo.Where(p => p.padreId == oCC.codice );
                                if (oPadreS.Count() > 0) {
                                    foreach (clsWF_MCorpo oPadre in oPadreS) {
                                            oPadre.padreId = cod;
                                    }
                                }
                                oCC.codice = cod;
                                cod++;
                            }
                            Lanveren.Model.DB.WF_Mod_Corpo oWFCorpo = oCC.ValorizzaRecordByDB();
                            oCommands.AddCommand (oWFCorpo.GetInsertCommand());
                            if (oCC.oCorpo_Cat != null) {
                                foreach (clsWF_MCorpo_Categorie oCCateg in oCC.oCorpo_Cat) {
                                    // Categories added to a row after loading have codiceWmc 0 and
                                    // are given the row's code.
                                    if (oCCateg.codiceWmc == 0) {
                                        oCCateg.codiceWmc = oCC.codice;
                                    }
                                Lanveren.Model.DB.WF_Mod_Corpo_Categorie oWFCorpoC= oCCateg.ValorizzaRecordByDB();
                                oCommands.AddCommand (oWFCorpoC.GetInsertCommand());
                                }
                            }
                        }
                    }
                }
                // The flags are cleared only after the transaction returns. A failure leaves the
                // model marked as changed or new.
                TnetSql.ExecuteTransaction(oCommands);
                _isNew = false;
                _isChange = false;
                _isChangeAttivita = false;
                return true;
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"Salva");
                return false;
            }
        }
        /// <summary>
        /// Ripristina tutti gli oggetti di business in initialize
        /// </summary>
        public void Ripristina() {
            // Flags and lists are reset. oTesta, oCorpo and oCorpoCopy keep their values.
            this._isNew = false;
            this._isChange = false;
            this._isChangeAttivita = false;
            this.ocol_Testa = new List<clsWF_MTesta>();
            this.ocol_T_Cat = new List<clsWF_MTesta_Categorie>();
            this.ocol_Corpo = new List<clsWF_MCorpo>();
        }
        public bool Apri(int id) {
            try {
                // Add appends to the list, so calling Apri twice without Ripristina leaves two
                // headers. testPreSalvaRiga would read the first and Salva would save the last.
                oTesta = clsWF_MTesta.GetByPk(id);
                this.ocol_Testa.Add(oTesta);
                foreach (clsWF_MTesta oT in ocol_Testa) {
                    oT.PropertyChanged              += new PropertyChangedEventHandler(this.oTestata_PropertyChanged);
                }
                // The header categories replace the current list. Each one gets a handler that
                // raises _isChange.
                this.ocol_T_Cat = clsWF_MTesta_Categorie.GetByPk(id);
                if (this.ocol_T_Cat != null) {
                    foreach (clsWF_MTesta_Categorie oC in this.ocol_T_Cat) {
                        oC.PropertyChanged             += new PropertyChangedEventHandler(this.oTestataCatego_PropertyChanged);
                    }
                }
                this.ocol_Corpo = clsWF_MCorpo.GetByPk(id);
                if (this.ocol_Corpo != null) {
                    foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                        oCC.PropertyChanged         += new PropertyChangedEventHandler(this.oCorpo_PropertyChanged);
                        // Each row's categories are loaded by the row's codice after its handler
                        // is attached.
                        oCC.oCorpo_Cat               = clsWF_MCorpo_Categorie.GetByPk(oCC.codice);
                        if (oCC.oCorpo_Cat != null) {
                            foreach (clsWF_MCorpo_Categorie oC in oCC.oCorpo_Cat) {
                                oC.PropertyChanged   += new PropertyChangedEventHandler(this.oCorpoCatego_PropertyChanged);
                            }
                        }
                    }
                }
                // Any flag raised by handlers while the lists were being filled is cleared here,
                // so a freshly opened model reads as unchanged.
                this._isNew             = false;
                this._isChange          = false;
                _isChangeAttivita       = false;
                return true;
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"Apri");
                return false;
            }
        }
        /// <summary>
        /// Solleva flag di modificato per le categria
        /// </summary>
        public void EditCategorie() {
            this._isChange = true;
        }
        /// <summary>
        /// Only _isNew is set. The next Salva therefore takes the new-model path, giving fresh
        /// codes to the header, rows and categories and queuing no deletes, so the loaded model is
        /// stored as a copy.
        /// </summary>
        public bool Duplica() {
            this._isNew = true;
            return true;
        }
        #endregion
        #region Metodi di business per i Task
        /// <summary>
        /// Apre un task da galem
        /// </summary>
        /// <param name="id">id di riga</param>
        /// <returns></returns>
        public bool ApriTask(int id) {
            try {
                // The model lists are not touched; ocol_Corpo is replaced by a list holding only
                // the requested row. -99999 is the CodiceWmt that SalvaTask gives tasks.
                ocol_Corpo          = new List<clsWF_MCorpo>();
                ocol_Corpo.Add(clsWF_MCorpo.GetByPk(id,-99999));
                foreach (clsWF_MCorpo oCC in ocol_Corpo) {
                    // If no row is found, the list holds a single null, no snapshot is taken, and
                    // the method still returns true.
                    if (oCC != null) {
                        oCC.PropertyChanged         += new PropertyChangedEventHandler(this.oCorpo_PropertyChanged);
                        // OnAdd is subscribed only on this path, so category additions on a task
                        // raise both change flags.
                        oCC.OnAdd                   += new EventHandler(this.OnAdd_Catego_corpo);
                        oCC.oCorpo_Cat              = clsWF_MCorpo_Categorie.GetByPk(oCC.codice);
                        if (oCC.oCorpo_Cat != null) {
                            foreach (clsWF_MCorpo_Categorie oC in oCC.oCorpo_Cat) {
                                oC.PropertyChanged  += new PropertyChangedEventHandler(this.oCorpoCatego_PropertyChanged);
                            }
                        }
                        // The snapshot that RipristinaTask restores from.
                        oCorpoCopy                         = new clsWF_MCorpo();
                        oCorpoCopy                         = (clsWF_MCorpo)ocol_Corpo[0].Clone();
                    }
                }
                // Unlike Apri, this leaves _isChangeAttivita as it was.
                this._isNew   = false;
                this._isChange= false;
                return true;
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"ApriTask");
                return false;
            }
        }
        /// <summary>
        /// Prepara all'eliminazione
        /// </summary>
        public void DeleteCorpoCategoTask() {
            _isChange           = true;
            _isChangeAttivita   = true;
        }
        public void NuovoTask() {
            _isNew = true;
        }
        public void NuovaRigaTask() {
            // Works on ocol_Corpo[0], so ApriTask or the caller must have placed a row there
            // first. An empty list throws.
            ocol_Corpo[0].Add(null);
        }
        public bool SalvaTask(bool bDelete) {
            try {
                // The validation depends on bDelete: testPreSalva for a save, testPreDelete for a
                // removal.
                if (!bDelete) {//Inserimento di nuova attività
                    if (!ocol_Corpo[0].testPreSalva()) {
                        return false;
                    }
                } else {// Delete di una attività
                    if (!ocol_Corpo[0].testPreDelete()) {
                        return false;
                    }
                }
                TnetSqlCommandCollection oCommands = new TnetSqlCommandCollection();
                if (this._isNew) {//new record
                    // A new task gets CodiceWmt -99999, and both codice and nRiga are set to the
                    // row maximum plus one, so a maximum of 300 gives 301 for both. Here
                    // oCorpo_Cat is iterated without a null check, so it must exist.
                    ocol_Corpo[0].CodiceWmt         = -99999;
                    int cod                         = Lanveren.Model.DB.WF_Mod_Corpo.GetMax() + 1;
                    ocol_Corpo[0].codice            = cod;
                    ocol_Corpo[0].nRiga             = cod;
                    foreach (clsWF_MCorpo_Categorie oCCateg in ocol_Corpo[0].oCorpo_Cat) {
                        oCCateg.codiceWmc   = ocol_Corpo[0].codice;
                    }
                } else {//delete and insert
                    // An existing task is deleted, categories first, and is then re-inserted below
                    // unless bDelete is set.
                    Lanveren.Model.DB.WF_Mod_Corpo oWfMCorp = ocol_Corpo[0].ValorizzaRecordByDB();
                    oCommands.AddCommand(Lanveren.Model.DB.WF_Mod_Corpo_Categorie.GetDeleteCommandByTesta(ocol_Corpo[0].codice));
                    oCommands.AddCommand(oWfMCorp.GetDeleteCommand());
                }
                if (!bDelete) {
                    Lanveren.Model.DB.WF_Mod_Corpo oWfMCorp = ocol_Corpo[0].ValorizzaRecordByDB();
                    oCommands.AddCommand(oWfMCorp.GetInsertCommand());
                    if (ocol_Corpo[0].oCorpo_Cat != null) {
                        foreach (clsWF_MCorpo_Categorie oCCateg in ocol_Corpo[0].oCorpo_Cat) {
                            // Categories without a row code take the task's codice.
                            if (oCCateg.codiceWmc == 0) {
                                oCCateg.codiceWmc = ocol_Corpo[0].codice;
                            }
                            Lanveren.Model.DB.WF_Mod_Corpo_Categorie oWFCorpoC= oCCateg.ValorizzaRecordByDB();
                            oCommands.AddCommand(oWFCorpoC.GetInsertCommand());
                        }
                    }
                }
                // The flags are cleared only when the transaction succeeds.
                TnetSql.ExecuteTransaction(oCommands);
                _isNew              = false;
                _isChange           = false;
                _isChangeAttivita   = false;
                return true;
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"SalvaTask");
                return false;
            }
            
        }
        public void RipristinaTask(int nElement) {
            try {
                if ((nElement >= 0) && (this.ocol_Corpo.Count > nElement)) {
                    // With no snapshot, the task list is emptied and the method returns before the
                    // flags are cleared.
                    if (this.oCorpoCopy == null) {
                        this.ocol_Corpo = new List<clsWF_MCorpo>();
                        return;
                    } else {
                        this.ocol_Corpo[nElement].codGruppo     = this.oCorpoCopy.codGruppo          ;
                        this.ocol_Corpo[nElement].descrAtt      = this.oCorpoCopy.descrAtt           ;
                        this.ocol_Corpo[nElement].email         = this.oCorpoCopy.email              ;
                        this.ocol_Corpo[nElement].flgAbiliNote  = this.oCorpoCopy.flgAbiliNote       ;
                        this.ocol_Corpo[nElement].flgCancPrevTask=this.oCorpoCopy.flgCancPrevTask    ;
                        this.ocol_Corpo[nElement].flgDistattivo = this.oCorpoCopy.flgDistattivo      ;
                        this.ocol_Corpo[nElement].flgChiusura   = this.oCorpoCopy.flgChiusura        ;
                        this.ocol_Corpo[nElement].flgDocuFull   = this.oCorpoCopy.flgDocuFull        ;
                        this.ocol_Corpo[nElement].padreId       = this.oCorpoCopy.padreId            ;
                        this.ocol_Corpo[nElement].nRiga         = this.oCorpoCopy.nRiga              ;
                        this.ocol_Corpo[nElement].nome          = this.oCorpoCopy.nome               ;
                        ocol_Corpo[nElement].ggScosData1        = oCorpoCopy.ggScosData1             ;
                        ocol_Corpo[nElement].ggScosData2        = oCorpoCopy.ggScosData2             ;
                        ocol_Corpo[nElement].nomeStoreProcedure = oCorpoCopy.nomeStoreProcedure      ;
                        // Categories are restored only when the row's own list exists. The
                        // snapshot's oCorpo_CatClone is iterated without a check.
                        if (this.ocol_Corpo[nElement].oCorpo_Cat != null) {
                            this.ocol_Corpo[nElement].oCorpo_Cat.Clear();
                            foreach (clsWF_MCorpo_Categorie oItem in this.oCorpoCopy.oCorpo_CatClone) {
                                this.ocol_Corpo[nElement].oCorpo_Cat.Add(oItem);
                            }
                            this.ocol_Corpo[nElement].Clone();
                        }
                    }
                }
                // The flags are also cleared when nElement is out of range, because the range
                // check skips only the restore.
                _isChange = false;
                _isChangeAttivita = false;
                _isNew = false;
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("ReplaceRiga: " + ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"RipristinaTask");
            }
        }
        #endregion
        #region Stored Procedures
        /// <summary>
        /// Lancia la Stored Procedure di fascicolazione Automatica
        /// </summary>
        /// <param name="busSalvataggio">Informazioni sull'utente</param>
        /// <param name="codFascicolo">Codice del fascicolo nuovo creato</param>
        /// <param name="errore">messaggio di errore restituito</param>
        public bool EseguiSpFascicolazioneAutom(Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio busSalvataggio, int codFascicolo, out string errore) {
            // Passes the user, company and object fields of busSalvataggio to the stored
            // procedure. Exceptions are returned through errore rather than logged, so the caller
            // must show the message.
            try {
                string sUtenteBus  = busSalvataggio.UtenteBUS;
                string sDittaBus   = busSalvataggio.DittaBUS;
                string sAziendaBus = busSalvataggio.AziendaBus;
                string sObj        = busSalvataggio.CodiceOggetto;

                return Lanveren.Model.DB.EntityDinamica.EseguiSpFascicolazioneAutom( sUtenteBus, sDittaBus, sAziendaBus, sObj, codFascicolo, out errore);
            } catch (Exception ex) {
                errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// esegue stored procedure di task
        /// </summary>
        /// <param name="codiceAtt">codice att del task</param>
        /// <param name="nomeSp">nome sp</param>
        /// <returns></returns>
        public bool EseguiSpTask(int codiceAtt, string nomeSp) {
            try {
                // Exceptions are logged and turned into a false result.
                return Lanveren.Model.DB.WF_Mod_Corpo.EseguiSpTask(codiceAtt, nomeSp);
            } catch (Exception ex) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"EseguiSpTask");
            }
            return false;
        }
        #endregion
        #region Eventi
        /// <summary>
        /// Gestisce se l'elemento della testata è stato modificato.
        /// </summary>
        protected void OnPropertyChanged(string name) {
            // Assigning a method group always gives a non-null delegate, so the check always
            // passes and any call sets _isChange.
            PropertyChangedEventHandler handler = this.oTestata_PropertyChanged;
            if (handler != null) {
                this._isChange = true;
            }
        }
        /// <summary>
        /// Gestisce se l'elemento della testata è stato modificato.
        /// </summary>
        private void oTestata_PropertyChanged(object sender, PropertyChangedEventArgs e) {
            // Header edits mark only the model as changed, not the rows.
            this._isChange = true;
        }
        /// <summary>
        /// Gestisce se l'elemento delle categorie di testata è stato modificato.
        /// </summary>
        private void oTestataCatego_PropertyChanged(object sender, PropertyChangedEventArgs e) {
            this._isChange = true;
        }
        /// <summary>
        /// Gestisce se l'elemento del corpo è stato modificato.
        /// </summary>
        private void oCorpo_PropertyChanged (object sender, PropertyChangedEventArgs e) {
            // Row edits raise both flags. The same holds for row category edits and OnAdd below.
            this._isChangeAttivita  = true;
            this._isChange          = true;
        }
        /// <summary>
        /// Gestisce se l'elemento delle categorie de corpo è stato modificato.
        /// </summary>
        public void oCorpoCatego_PropertyChanged(object sender, PropertyChangedEventArgs e) {
            this._isChangeAttivita = true;
            this._isChange         = true;
        }
        private void OnAdd_Catego_corpo(object sender, EventArgs e) {
            this._isChangeAttivita = true;
            this._isChange = true;
        }
        #endregion
        #region Dispose
        public void Dispose() {
            // Delegate equality compares target and method, so a new delegate removes the one
            // added earlier. Only the three single-object fields are detached; handlers added to
            // list elements in Apri and ApriTask stay attached.
            if (oTesta != null) {
                oTesta.PropertyChanged      -= new PropertyChangedEventHandler(this.oTestata_PropertyChanged);
            }
            if (oTesta_Cat != null) {
                oTesta_Cat.PropertyChanged  -= new PropertyChangedEventHandler(this.oTestataCatego_PropertyChanged);
            }
            if (oCorpo != null) {
                oCorpo.PropertyChanged      -= new PropertyChangedEventHandler(this.oCorpo_PropertyChanged);
            }
            oTesta  = null;
        }
        #endregion
        #region  Modelli di business per combobox e list
        /// <summary>
        /// restituisce lista di modelli da scegliere in combobox
        /// </summary>
        /// <returns></returns>
        public List<clsWF_MTesta> GetAllWF_MTesta() {
            try {
                // Models come sorted by wmt_Codice descending. A placeholder with Codice 0 comes
                // first, and each description is prefixed with its code, so code 12 with "X" shows
                // as "12 - X". Any error returns null, so callers must allow for it.
                Lanveren.Model.DB.WF_Mod_Testa_Collection oCTCollez = Lanveren.Model.DB.WF_Mod_Testa.GetAllCollection_Ord_Pers("wmt_Codice desc");
                List<clsWF_MTesta>  ocol_T= new List<clsWF_MTesta>();
                clsWF_MTesta oT     = new clsWF_MTesta();
                oT.Codice           = 0;
                oT.Descrizione      = "<Seleziona elemento>";
                ocol_T.Add(oT);
                foreach (Lanveren.Model.DB.WF_Mod_Testa oC in oCTCollez) {
                    oT              = clsWF_MTesta.GetDB(oC);
                    oT.Descrizione  = oT.Codice.ToString() + " - " + oT.Descrizione;
                    ocol_T.Add(oT);
                }
                return ocol_T;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllWF_MTesta");
                return null;
            }
        }
        /// <summary>
        /// restituisce lista per combobox
        /// </summary>
        /// <returns></returns>
        public List<clsWF_MCorpo> GetAllWF_MCorpo() {
            try {
                // No placeholder entry here, unlike GetAllWF_Task.
                Lanveren.Model.DB.WF_Mod_Corpo_Collection oCTCollez   = Lanveren.Model.DB.WF_Mod_Corpo.GetAllCollection();
                List<clsWF_MCorpo>  ocol_T                              = new List<clsWF_MCorpo>();
                foreach (Lanveren.Model.DB.WF_Mod_Corpo oC in oCTCollez) {
                    clsWF_MCorpo oCi = clsWF_MCorpo.GetDB(oC);
                    ocol_T.Add(oCi);
                }
                return ocol_T;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllWF_MCorpo");
                return null;
            }
        }
        /// <summary>
        /// restituisce lista per combobox
        /// </summary>
        /// <returns></returns>
        public List<clsWF_MCorpo> GetAllWF_Task() {
            try {
                List<clsWF_MCorpo>          ocol_T      = new List<clsWF_MCorpo>();
                // A placeholder task with codice 0 comes first, followed by the rows returned by
                // GetAllCollectionTask.
                clsWF_MCorpo oT         = new clsWF_MCorpo();
                oT.codice = 0;
                oT.nome   = "<Seleziona elemento>";
                ocol_T.Add(oT);
                Lanveren.Model.DB.WF_Mod_Corpo_Collection oCTCollez   = Lanveren.Model.DB.WF_Mod_Corpo.GetAllCollectionTask();
                foreach (Lanveren.Model.DB.WF_Mod_Corpo oC in oCTCollez) {
                    oT = clsWF_MCorpo.GetDB(oC);
                    ocol_T.Add(oT);
                }
                return ocol_T;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllWF_Task");
                return null;
            }
        }
        /// <summary>
        /// restituisce lista per combobox
        /// </summary>
        /// <returns></returns>
        public List<clsWF_MTesta_Categorie> GetAllWF_MTesta_Categorie() {
            try {
                Lanveren.Model.DB.WF_Mod_Testa_Categorie_Collection oCTCollez = Lanveren.Model.DB.WF_Mod_Testa_Categorie.GetAllCollection();
                List<clsWF_MTesta_Categorie>  ocol_T                            = new List<clsWF_MTesta_Categorie>();
                foreach (Lanveren.Model.DB.WF_Mod_Testa_Categorie oC in oCTCollez) {
                    clsWF_MTesta_Categorie oCi = clsWF_MTesta_Categorie.GetDB(oC);
                    ocol_T.Add(oCi);
                }
                return ocol_T;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllWF_MTesta_Categorie");
                return null;
            }
        }
        /// <summary>
        /// restituisce lista per combobox
        /// </summary>
        /// <returns></returns>
        public List<TestaCategoria> GetAllCategorie() {
            try {
                // The categories are ordered by Descrizione, and each one is wrapped with the
                // shared senderStatico.
                Lanveren.Model.DB.TestataProspettiva_Collection oCTCollez     = Lanveren.Model.DB.TestataProspettiva.GetAllCollection_Ord("Descrizione");
                List<TestaCategoria>  oCateg = new List<TestaCategoria>();
                foreach (Lanveren.Model.DB.TestataProspettiva oC in oCTCollez) {
                    TestaCategoria oCi = new TestaCategoria(clsWF_MManage.senderStatico);
                    oCi.Codice          = oC.Codice;
                    oCi.Descrizione     = oC.Descrizione;
                    oCateg.Add(oCi);
                }
                return oCateg;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllCategorie");
                return null;
            }
        }
        /// <summary>
        /// restituisce lista per combobox
        /// </summary>
        /// <returns></returns>
        public List<ClsGruppi> GetAllGruppi() {
            try {
                // Only CodGruppo and DescrizioneEstesa are copied into each entry.
                Lanveren.Model.DB.Gruppi_Anagrafe_Collection oCTCollez    = Lanveren.Model.DB.Gruppi_Anagrafe.GetAllCollection();
                List<ClsGruppi>  oGruppi                                    = new List<ClsGruppi>();
                foreach (Lanveren.Model.DB.Gruppi_Anagrafe oC in oCTCollez) {
                    ClsGruppi oCi = new ClsGruppi(clsWF_MManage.senderStatico);
                    oCi.CodGruppo           = oC.CodGruppo;
                    oCi.DescrizioneEstesa   = oC.DescrizioneEstesa;
                    oGruppi.Add(oCi);
                }
                return oGruppi;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllGruppi");
                return null;
            }
        }
        /// <summary>
        /// restituisce modello per combobox
        /// </summary>
        /// <returns></returns>
        public List<ClsWF_Email> GetAllWfEmail() {
            try {
                Lanveren.Model.DB.WF_Email_Collection oWfMCollez      = Lanveren.Model.DB.WF_Email.GetAllCollection();
                List<ClsWF_Email>  oEmail                               = new List<ClsWF_Email>();
                foreach (Lanveren.Model.DB.WF_Email oC in oWfMCollez) {
                    // Only the email code is copied into each entry.
                    ClsWF_Email oCi             = new ClsWF_Email(clsWF_MManage.senderStatico);
                    oCi.wfe_CodiceEmail = oC.wfe_CodiceEmail;
                    oEmail.Add(oCi);
                }
                return oEmail;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE,"GetAllWfEmail");
                return null;
            }
        }
        /// <summary>
        /// ottiene tute le store procedure del database
        /// </summary>
        /// <returns>lista di stored procedure</returns>
        public List<string> GetAllWfStoreProcedure() {
            try {
               // In SQL Server, sysobjects rows with type 'P' are stored procedures. An empty
               // string is inserted first so that "no procedure" can be selected, and an error
               // returns null.
               System.Data.DataTable oDTable = TnetSql.ExecuteReader("SELECT name FROM dbo.sysobjects WHERE (type = 'P')");
               List<string> oSp = new List<string>();
               oSp.Insert(0,"");
               if (oDTable != null && oDTable.Rows.Count > 0) {
                    for (int i = 0; i < oDTable.Rows.Count; i++) {
                        oSp.Add(oDTable.Rows[i]["name"].ToString());
                    }
               }
                return oSp;
            } catch ( Exception ex ) {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(),Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE ,"GetAllWfStoreProcedure");
            }
            return null;
        }
        #endregion
    }
}

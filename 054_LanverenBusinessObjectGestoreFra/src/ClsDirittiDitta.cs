/*
 * Manages per-company read and write rights (DirittiDitta) on objects of three kinds: tipo "T"
 * base tables, "C" categories (TestataProspettiva) and "F" dossiers (Fascicoli_Testa). The
 * instance methods load, insert, update and delete single rows, converting between bool flags and
 * the "S"/"N" columns. The static Set methods check a whole list of rights against one object or
 * one company, then delete the stored rows for that key and insert the list through one
 * TnetSql.ExecuteTransaction call. The static Get methods return stored rights plus default
 * entries for every company or object that has no row, for editing in full.
 * GetListaDirittiDittaByBF converts a list to data-layer records.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Summary description for DirittiDitta
    /// </summary>
    public class ClsDirittiDitta : Cls_Base
    {
        private const string NomeClasse = "ClsDirittiDitta";

        private string ditta;
        private string tipo;
        private int? codice;
        private bool lettura;
        private bool scrittura;

        /// <summary>
        /// Only filled on entries built by GetDirittiDittaDaOggetto and GetDirittiDittaDaDitta, to
        /// show a description of the company or object next to the rights.
        /// </summary>
        private string descrizioneOggetto;

        public static object senderStatico;

        public string Ditta
        {
            get { return ditta; }
            set { ditta = value; }
        }
        public string Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }
        public int? Codice
        {
            get { return codice; }
            set { codice = value; }
        }
        public bool Lettura
        {
            get { return lettura; }
            set { lettura = value; }
        }
        public bool Scrittura
        {
            get { return scrittura; }
            set { scrittura = value; }
        }
        public string DescrizioneOggetto
        {
            get { return descrizioneOggetto; }
            set { descrizioneOggetto = value; }
        }

        public ClsDirittiDitta() : base()
        {
        }
        public ClsDirittiDitta(object sender) : base(sender)
        {
        }
        /// <summary>
        /// Returns true even when nothing is inserted, because the table is missing or Generale is
        /// not "N"; false only when an exception is caught. The Insert result is not checked.
        /// </summary>
        public bool CreaDirittiDitta(string strDescrizioneTabellaBase)
        {
            try
            {
                Tabelle newTabBase = Tabelle.GetByDescrizione(strDescrizioneTabellaBase);
                // Rights rows are created only for tables whose Generale flag is "N"; any other
                // value skips the insert.
                if (newTabBase != null && newTabBase.Generale == "N")
                {
                    // The row takes its Codice from the table found by description, while Ditta,
                    // Tipo and the flags come from this instance.
                    int? numTipInt = newTabBase.Codice;

                    DirittiDitta diDi = new DirittiDitta();
                    diDi.Codice = numTipInt;
                    diDi.Ditta = Ditta;
                    // Bool flags are stored as "S" for true and "N" for false.
                    diDi.Lettura = Lettura ? "S" : "N";
                    diDi.Scrittura = Scrittura ? "S" : "N"; ;
                    diDi.Tipo = Tipo;
                    diDi.Insert();
                }
                return true;

            }
            catch (Exception ex)
            {
                ClsException.GestException("Errore in creazione diritti ditta: " + ex.ToString(), enumErrorType.ERRORE, "CreaDirittiDitta");
                return false;
            }
        }

        /// <summary>
        /// List of ClsDirittiDitta with a pagination total that GetAllCollection never sets.
        /// </summary>
        [Serializable()]
        public class DirittiDitta_Collection : System.Collections.Generic.List<ClsDirittiDitta>
        {
            int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        public ClsDirittiDitta.DirittiDitta_Collection GetAllCollection()
        {
            try
            {
                // A null collection makes the foreach throw, so the method then returns null
                // through the catch.
                Lanveren.Model.DB.DirittiDitta_Collection dittaDiritti = DirittiDitta.GetAllCollection();
                ClsDirittiDitta.DirittiDitta_Collection result = new ClsDirittiDitta.DirittiDitta_Collection();
                foreach (DirittiDitta ditteDB in dittaDiritti)
                {
                    result.Add(this.GetDirittiDittaGestitiByDB(ditteDB));
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        public ClsDirittiDitta GetByPK(Object ditta, Object codice, Object tipo)
        {
            try
            {
                // Arguments go to the data layer in the order ditta, tipo, codice.
                DirittiDitta dittaDiritti = DirittiDitta.GetByPk(ditta, tipo, codice);
                if (dittaDiritti != null)
                {
                    return this.GetDirittiDittaGestitiByDB(dittaDiritti);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        public int Insert()
        {
            try
            {
                return this.ValorizzaRecordDirittiDittaByDB().Insert();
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
                // Always calls Update on the record; nothing here checks whether the row exists.
                return this.ValorizzaRecordDirittiDittaByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
        public int Delete()
        {
            try
            {
                // Deletes using the key taken from Ditta, Tipo and Codice of this instance.
                return this.ValorizzaRecordDirittiDittaByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        // *** PRIVATE ************************************************************************************

        private ClsDirittiDitta GetDirittiDittaGestitiByDB(DirittiDitta ditteDB)
        {
            try
            {
                // Any column value other than "S", including null, maps to false.
                return new ClsDirittiDitta()
                {
                    Codice = ditteDB.Codice,
                    Ditta = ditteDB.Ditta,
                    Lettura = ditteDB.Lettura == "S" ? true : false,
                    Scrittura = ditteDB.Scrittura == "S" ? true : false,
                    Tipo = ditteDB.Tipo,
                };
            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDirittiDittaGestitiByDB");
                return null;
            }
        }

        private DirittiDitta ValorizzaRecordDirittiDittaByDB()
        {
            try
            {
                return new DirittiDitta()
                {
                    Codice = this.Codice,
                    Ditta = this.Ditta,
                    Lettura = this.Lettura ? "S" : "N",
                    Scrittura = this.Scrittura ? "S" : "N",
                    Tipo = this.Tipo
                };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordDirittiDittaByDB");
                return null;
            }
        }

        /// <summary>
        /// Replaces every stored right for one object (tipo plus codice) with the list. Checks run
        /// in order: tipo, the target object's existence, then each entry. A failed check sets ret
        /// false and appends a message to errore. The write happens only when every check passes
        /// and codice is not 0, so codice 0 with valid entries returns true with nothing written.
        /// Example: tipo "T", codice 5, two entries with Codice null, three stored rows; both
        /// entries get Codice 5, then three deletes and two inserts go to one ExecuteTransaction.
        /// </summary>
        public static bool SetDirittiDittaDaOggetto(List<ClsDirittiDitta> lst, string tipo, int codice, out string errore)
        {
            bool ret = true;
            errore = string.Empty;

            try
            {
                if ((tipo != "C") && (tipo != "F") && (tipo != "T"))
                {
                    errore += " Il tipo non è corretto. " + Environment.NewLine; ;
                    ret = false;
                }
                if (ret == true)
                {
                    // For "T" and "C" a codice of 0 skips the existence check, while "F" is always
                    // looked up, so codice 0 with "F" fails unless a dossier with key 0 exists.
                    if (tipo == "T" && codice != 0)
                    {
                        Tabelle newTabBase = Tabelle.GetByPk(codice);
                        if (newTabBase == null)
                        {
                            ret = false;
                            errore += " Tabella di base non esistente. " + Environment.NewLine; ;
                        }
                    }
                    if (tipo == "C" && codice != 0)
                    {
                        TestataProspettiva newCategoria = TestataProspettiva.GetByPk(codice);
                        if (newCategoria == null)
                        {
                            ret = false;
                            errore += " Categoria non esistente. " + Environment.NewLine;
                        }
                    }
                    if (tipo == "F")
                    {
                        Fascicoli_Testa newFasc = Fascicoli_Testa.GetByPk(codice);
                        if (newFasc == null)
                        {
                            ret = false;
                            errore += " Fascicolo non esistente. " + Environment.NewLine;
                        }
                    }
                }
                if (ret == true)
                {
                    // Entries with no Codice or Codice 0 take the target codice before the comparison
                    // below, so callers may leave it unset.
                    for (int i = 0; i < lst.Count; i++)
                    {
                        if (lst[i].Codice == null || lst[i].Codice == 0)
                        {
                            // This writes into the caller's objects, so callers see the filled
                            // codice after the call even when validation later fails.
                            lst[i].Codice = codice;
                        }
                    }
                    // No break: every entry is checked, so errore can collect one message per
                    // mismatched entry.
                    foreach (ClsDirittiDitta cls in lst)
                    {
                        Ditte newDitte = Ditte.GetByPk(cls.Ditta);
                        if (newDitte == null)
                        {
                            // An unknown company fails the call but adds no text to errore.
                            ret = false;
                        }
                        else if (cls.Codice != codice || cls.Tipo != tipo)
                        {
                            ret = false;
                            errore += " CodiceDitta e/o Tipo non corrispondono ai parametri d'ingresso. " + Environment.NewLine;
                        }


                    }
                }
                if (ret == true && codice != 0)
                {
                    // Existing rows are deleted and the new ones inserted in the same command set,
                    // so an empty list removes all rights for the object.
                    Lanveren.Model.DB.DirittiDitta_Collection dittaDiritti = DirittiDitta.GetByTipoCodice(tipo, codice);
                    TnetSqlCommandCollection commands = new TnetSqlCommandCollection();
                    if (dittaDiritti != null)
                    {
                        foreach (DirittiDitta dites in dittaDiritti)
                        {
                            commands.AddCommand(dites.GetDeleteCommand());
                        }
                    }

                    foreach (ClsDirittiDitta cls in lst)
                    {
                        DirittiDitta newDiritti = new DirittiDitta();
                        newDiritti.Ditta = cls.Ditta;
                        newDiritti.Codice = cls.Codice;
                        newDiritti.Lettura = cls.Lettura ? "S" : "N";
                        newDiritti.Scrittura = cls.Scrittura ? "S" : "N"; ;
                        newDiritti.Tipo = cls.Tipo;

                        commands.AddCommand(newDiritti.GetInsertCommand());
                    }
                    // Exceptions from the transaction are caught below and turn into a false
                    // return.
                    TnetSql.ExecuteTransaction(commands);


                }
            }
            catch (Exception ex)
            {
                ret = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDirittiDittaDaOggetto");
            }
            return ret;
        }

        /// <summary>
        /// Replaces all stored rights of one company for one tipo. Every entry must belong to
        /// codDitta; for "T" and "C" its Codice must also name an existing table or category, while
        /// "F" entries are not looked up. Like SetDirittiDittaDaOggetto, it deletes the company's
        /// stored rows of that tipo and inserts the list in one transaction, but only when every
        /// check passes and codDitta is not empty.
        /// </summary>
        public static bool SetDirittiDittaDaDitta(List<ClsDirittiDitta> lst, string tipo, string codDitta, out string errore)
        {
            bool ret = true;
            errore = string.Empty;

            try
            {
                if ((tipo != "C") && (tipo != "F") && (tipo != "T"))
                {
                    errore += " Il tipo non è corretto. " + Environment.NewLine;
                    ret = false;
                }
                // A null or empty codDitta skips the company existence check.
                if (ret == true && codDitta != null && !codDitta.Equals(string.Empty))
                {
                    Ditte newDitta = Ditte.GetByPk(codDitta);
                    if (newDitta == null)
                    {
                        ret = false;
                        errore += " Ditta non esistente. " + Environment.NewLine;
                    }
                }
                foreach (ClsDirittiDitta cls in lst)
                {
                    // An entry with a null Ditta throws here and the method returns false through
                    // the catch.
                    if (cls.Ditta.Equals(codDitta))
                    {
                        if (tipo == "T")
                        {
                            Tabelle newTabBase = Tabelle.GetByPk(cls.Codice);
                            if (newTabBase == null)
                            {
                                errore += " Tabella di base non esistente " + cls.Codice.ToString() + Environment.NewLine;
                                ret = false;
                            }
                        }
                        else if (tipo == "C")
                        {
                            TestataProspettiva newCategoria = TestataProspettiva.GetByPk(cls.Codice);
                            if (newCategoria == null)
                            {
                                errore += " Categoria non esistente codice: " + cls.Codice.ToString() + Environment.NewLine;
                                ret = false;

                            }
                        }
                    }
                    else
                    {
                        errore += " Codice ditta non corrispondente " + Environment.NewLine;
                        ret = false;
                        // The first entry of another company stops the loop, so later entries are
                        // not checked and only one such message is added.
                        break;
                    }
                }
                // An empty codDitta skips the write, so that case returns true without changing
                // storage.
                if (ret == true && !codDitta.Equals(string.Empty))
                {
                    Lanveren.Model.DB.DirittiDitta_Collection dittaDiritti = DirittiDitta.GetByTipoDitta(tipo, codDitta);
                    TnetSqlCommandCollection commands = new TnetSqlCommandCollection();
                    if (dittaDiritti != null)
                    {
                        foreach (DirittiDitta dites in dittaDiritti)
                        {
                            commands.AddCommand(dites.GetDeleteCommand());
                        }
                    }

                    foreach (ClsDirittiDitta cls in lst)
                    {
                        DirittiDitta newDiritti = new DirittiDitta();
                        newDiritti.Ditta = cls.Ditta;
                        newDiritti.Codice = cls.Codice;
                        newDiritti.Lettura = cls.Lettura ? "S" : "N";
                        newDiritti.Scrittura = cls.Scrittura ? "S" : "N"; ;
                        newDiritti.Tipo = cls.Tipo;

                        commands.AddCommand(newDiritti.GetInsertCommand());
                    }
                    TnetSql.ExecuteTransaction(commands);

                }
            }
            catch (Exception ex)
            {
                ret = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDirittiDittaDaDitta");
            }
            return ret;
        }

        /// <summary>
        /// Builds the editable rights list for one object: stored rows first, then one default
        /// entry for each company with no row. This method has no try/catch, so lookup exceptions
        /// reach the caller. Example: companies A, B, C, a stored row for B, and dittaCorrente "A";
        /// the list holds B as stored, A with read and write true, and C with both false.
        /// </summary>
        public static List<ClsDirittiDitta> GetDirittiDittaDaOggetto(string dittaCorrente, string tipo, int codice)
        {

            List<ClsDirittiDitta> lst = new List<ClsDirittiDitta>();
            // The empty collection made here is replaced by the lookup result on the next line.
            Lanveren.Model.DB.DirittiDitta_Collection newDitte = new Lanveren.Model.DB.DirittiDitta_Collection();
            newDitte = DirittiDitta.GetByTipoCodice(tipo, codice);
            if (newDitte != null)
            {
                foreach (DirittiDitta newDirittiDitta in newDitte)
                {
                    ClsDirittiDitta diDi = new ClsDirittiDitta();
                    diDi.Ditta = newDirittiDitta.Ditta;
                    diDi.Codice = newDirittiDitta.Codice;
                    diDi.Tipo = newDirittiDitta.Tipo;
                    // Only rows added for missing companies get DescrizioneOggetto; stored rows
                    // leave it null.
                    diDi.Lettura = newDirittiDitta.Lettura.Equals("S") ? true : false;
                    diDi.Scrittura = newDirittiDitta.Scrittura.Equals("S") ? true : false;

                    lst.Add(diDi);
                }
            }

            Ditte_Collection listaDitte = Ditte.GetAllCollection(); ;
            bool trovato = false;
            if (listaDitte != null)
            {
                foreach (Ditte newDitta in listaDitte)
                {
                    trovato = false;
                    // Matching is by company code against the entries built so far, one scan of
                    // the list per company.
                    foreach (ClsDirittiDitta cls in lst)
                    {
                        if (newDitta.Codice == cls.Ditta)
                        {
                            trovato = true;
                            break;
                        }
                    }
                    if (!trovato)
                    {
                        ClsDirittiDitta diDi = new ClsDirittiDitta();
                        diDi.Ditta = newDitta.Codice;
                        diDi.Codice = codice;
                        diDi.Tipo = tipo;
                        diDi.DescrizioneOggetto = newDitta.Descrizione;
                        // Only the current company's default entry gets both rights; other
                        // defaults keep the bool default of false.
                        if (dittaCorrente.Equals(newDitta.Codice))
                        {
                            diDi.Lettura = true;
                            diDi.Scrittura = true;
                        }

                        lst.Add(diDi);
                    }
                }
            }

            return lst;
        }
        /// <summary>
        /// Builds the editable rights list for one company: its stored rows for tipo, with
        /// descriptions for "T" and "C", followed by a false/false entry for each table or category
        /// not yet listed. For "F" only stored rows are returned, without descriptions. Null means
        /// a stored row points to a missing table or category, or that an exception was caught.
        /// </summary>
        public static List<ClsDirittiDitta> GetDirittiDittaDaDitta(string dittaCorrente, string tipo)
        {
            List<ClsDirittiDitta> lst = new List<ClsDirittiDitta>();
            Lanveren.Model.DB.DirittiDitta_Collection newDitte = new Lanveren.Model.DB.DirittiDitta_Collection();
            try
            {
                newDitte = DirittiDitta.GetByTipoDitta(tipo, dittaCorrente);
                if (newDitte != null)
                {
                    foreach (DirittiDitta newDirittiDitta in newDitte)
                    {
                        ClsDirittiDitta diDi = new ClsDirittiDitta();
                        diDi.Ditta = newDirittiDitta.Ditta;
                        diDi.Codice = newDirittiDitta.Codice;
                        diDi.Tipo = newDirittiDitta.Tipo;
                        if (tipo == "T")
                        {
                            Tabelle newTab = Tabelle.GetByPk(newDirittiDitta.Codice);
                            if (newTab != null)
                            {
                                diDi.DescrizioneOggetto = newTab.Descrizione;
                            }
                            else
                            {
                                // One stored row whose table no longer exists discards the whole
                                // list: the error is reported with that codice and the method
                                // returns null.
                                ClsException.GestException(enumErrore._11229, enumErrorType.ERRORE, new string[] { Convert.ToString(newDirittiDitta.Codice) });
                                return null;

                            }
                        }
                        else if (tipo == "C")
                        {
                            TestataProspettiva newCat = TestataProspettiva.GetByPk(newDirittiDitta.Codice);
                            if (newCat != null)
                            {
                                diDi.DescrizioneOggetto = newCat.Descrizione;
                            }
                            else
                            {
                                ClsException.GestException(enumErrore._20094, enumErrorType.ERRORE, new string[] { Convert.ToString(newDirittiDitta.Codice) });
                                return null;
                            }
                        }
                        diDi.Lettura = newDirittiDitta.Lettura.Equals("S") ? true : false;
                        diDi.Scrittura = newDirittiDitta.Scrittura.Equals("S") ? true : false;

                        lst.Add(diDi);
                    }
                }

                // Default entries are added only for "T" and "C"; other tipo values get no
                // completion.
                if (tipo == "T")
                {
                    Tabelle_Collection listaTab = Tabelle.GetAllCollection(); ;
                    bool trovato = false;
                    if (listaTab != null)
                    {
                        foreach (Tabelle newTabBase in listaTab)
                        {
                            trovato = false;
                            foreach (ClsDirittiDitta cls in lst)
                            {
                                // Tabelle.Codice is matched against the nullable Codice of each
                                // listed entry, so an entry whose Codice is null never matches.
                                if (newTabBase.Codice == cls.Codice)
                                {
                                    trovato = true;
                                    break;
                                }
                            }
                            if (!trovato)
                            {
                                ClsDirittiDitta diDi = new ClsDirittiDitta();
                                diDi.Ditta = dittaCorrente;
                                diDi.Codice = newTabBase.Codice;
                                diDi.Tipo = tipo;
                                diDi.DescrizioneOggetto = newTabBase.Descrizione;
                                diDi.Lettura = false;
                                diDi.Scrittura = false;

                                lst.Add(diDi);
                            }
                        }
                    }
                }
                else if (tipo == "C")
                {
                    TestataProspettiva_Collection listaCat = TestataProspettiva.GetAllCollection();
                    bool trovato = false;
                    if (listaCat != null)
                    {
                        foreach (TestataProspettiva newCat in listaCat)
                        {
                            trovato = false;
                            foreach (ClsDirittiDitta cls in lst)
                            {
                                // Same completion as for tables, keyed on the category Codice.
                                if (newCat.Codice == cls.Codice)
                                {
                                    trovato = true;
                                    break;
                                }
                            }
                            if (!trovato)
                            {
                                ClsDirittiDitta diDi = new ClsDirittiDitta();
                                diDi.Ditta = dittaCorrente;
                                diDi.Codice = newCat.Codice;
                                diDi.Tipo = tipo;
                                diDi.DescrizioneOggetto = newCat.Descrizione;
                                diDi.Lettura = false;
                                diDi.Scrittura = false;

                                lst.Add(diDi);

                            }
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDirittiDittaDaDitta");
                return null;
            }

            return lst;
        }

        /// <summary>
        /// Converts each entry one to one in list order; a null entry is reported by
        /// GetDirittiDittaDB and added as a null element, so the result can hold nulls.
        /// </summary>
        public static List<DirittiDitta> GetListaDirittiDittaByBF(List<ClsDirittiDitta> lstDirittiDitta)
        {
            try
            {
                List<DirittiDitta> lst = new List<DirittiDitta>();
                foreach (ClsDirittiDitta d in lstDirittiDitta)
                {
                    DirittiDitta obj = GetDirittiDittaDB(d);
                    lst.Add(obj);
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaDirittiDittaByBF");
                return null;
            }
        }

        /// <summary>
        /// Null input is reported with an error code and returns null; otherwise only Ditta,
        /// Codice, Tipo and the "S"/"N" flags are copied, not DescrizioneOggetto.
        /// </summary>
        private static DirittiDitta GetDirittiDittaDB(ClsDirittiDitta d)
        {
            if (d == null)
            {
                ClsException.GestException(enumErrore._1336, enumErrorType.ERRORE);
                return null;
            }
            return new DirittiDitta()
            {
                Ditta = d.Ditta,
                Codice = d.Codice,
                Lettura = d.Lettura ? "S" : "N",
                Scrittura = d.Scrittura ? "S" : "N",
                Tipo = d.Tipo
            };
        }
    }
}

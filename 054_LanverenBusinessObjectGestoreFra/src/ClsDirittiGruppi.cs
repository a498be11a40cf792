/*
 * Converts group-rights rows between the database form, where each right is an "S"/"N" string, and
 * this class, where each right is a bool. In most reads, a group flagged as administrator gets all
 * three rights turned on. Instance methods do single-row insert, update and delete from the
 * current property values. The static methods replace the whole set of rights for one object (tipo
 * plus codice) or for one group, either in one ExecuteTransaction call or as a command collection
 * returned to the caller. Other static methods build merged lists that add all-false entries for
 * groups or objects that have no row. Exceptions are caught and passed to
 * ClsException.GestException, and the method then returns null, 0 or false instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Each instance holds one rights row and also serves as the entry point for its CRUD calls;
    /// the sender-taking constructor passes the sender to Cls_Base.
    /// </summary>
    public class ClsDirittiGruppi : Cls_Base
    {
        private const string NomeClasse = "ClsDirittiGruppi";


        #region "Costruttori"

        public ClsDirittiGruppi()
        {
        }

        public ClsDirittiGruppi(object sender) : base(sender)
        {
        }


        public static object senderStatico;

        #endregion "Costruttori"

        #region "Proprietà"

        //codice
        private string codGruppo;

        /// <summary>
        /// Group code; it is part of the key and is checked against Gruppi_Anagrafe by the static
        /// setters.
        /// </summary>
        public string CodGruppo
        {
            get
            {
                return codGruppo;
            }
            set
            {
                codGruppo = value;
            }
        }

        //tipo
        private string tipo;
        /// <summary>
        /// Kind of object the right applies to; the static setters accept only "C", "F" or "T" and
        /// reject anything else.
        /// </summary>
        public string Tipo
        {
            get
            {
                return tipo;
            }
            set
            {
                tipo = value;
            }
        }

        //tabella
        private int? codice;
        /// <summary>
        /// Code of the object the right applies to; SetDirittiGruppoDaOggetto treats null and 0 as
        /// not yet assigned and fills in its own codice argument.
        /// </summary>
        public int? Codice
        {
            get
            {
                return codice;
            }
            set
            {
                codice = value;
            }
        }
        //lettura
        private bool lettura;
        /// <summary>
        /// Stored as "S" or "N"; on read, any stored value other than "S", including null, becomes
        /// false.
        /// </summary>
        public bool Lettura
        {
            get
            {
                return lettura;
            }
            set
            {
                lettura = value;
            }
        }

        //scrittura
        private bool scrittura;
        public bool Scrittura
        {
            get
            {
                return scrittura;
            }
            set
            {
                scrittura = value;
            }
        }

        //copiafile
        private bool copiaFile;
        public bool CopiaFile
        {
            get
            {
                return copiaFile;
            }
            set
            {
                copiaFile = value;
            }
        }


        //descrizioneoggetto
        private string descrizioneOggetto;
        /// <summary>
        /// Only GetDirittiGruppiDaGruppi fills this, from the description of the table, perspective
        /// header or file record; it is never written to the database.
        /// </summary>
        public string DescrizioneOggetto
        {
            get
            {
                return descrizioneOggetto;
            }
            set
            {
                descrizioneOggetto = value;
            }
        }

        #endregion "Proprietà"
        #region "metodi pubblici"

        /// <summary>
        /// Tutte le righe della tabella DirittiGruppi
        /// </summary>
        /// <returns></returns>
        public DirittiGruppi_Collection GetAllCollection()
        {
            try
            {
                // Each row goes through GetDirittiGruppiGestitiByDB, so administrator groups come
                // back with all rights true whatever is stored; if a conversion fails, null is
                // added in that row's place.
                var res = Model.DB.DirittiGruppi.GetAllCollection();
                var lstRes = new DirittiGruppi_Collection();
                foreach (var item in res)
                {
                    lstRes.Add(GetDirittiGruppiGestitiByDB(item));
                }
                return lstRes;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// riga della tabella DirittiGruppi in base alla chiave passata
        /// </summary>
        /// <param name="gruppo"></param>
        /// <param name="codice"></param>
        /// <param name="tipo"></param>
        /// <returns></returns>
        public ClsDirittiGruppi GetByPK(object gruppo, object codice, object tipo)
        {
            try
            {
                // The model call takes tipo before codice, which is the reverse of this method's
                // own parameter order.
                var res = Model.DB.DirittiGruppi.GetByPk(gruppo, tipo, codice);
                if (res != null)
                    return GetDirittiGruppiGestitiByDB(res);
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }


        /// <summary>
        /// Inserimento di una nuova riga con i dati di valorizzati
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            try
            {
                // Builds a fresh model record from the current properties and returns the model
                // call's result unchanged; any exception, including one from the record builder,
                // ends up as 0.
                return this.ValorizzaRecordDirittiGruppiByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }

        }


        /// <summary>
        /// Modifica della riga con i dati di valorizzati
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            try
            {
                // Uses the same record builder as Insert, so the key fields (CodGruppo, Tipo,
                // Codice) must already be set on this instance.
                return this.ValorizzaRecordDirittiGruppiByDB().Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }

        }

        /// <summary>
        /// Cancellazione della riga con i dati valorizzati
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            try
            {
                // The row is identified through the record built from the current properties, so
                // the key fields must be set before calling.
                return this.ValorizzaRecordDirittiGruppiByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }

        }

        #endregion "metodi pubblici"

        #region "metodi privati"



        /// <summary>
        /// Creates a new object instead of filling this one, so it can run on any instance; it
        /// returns null if anything in the mapping or the group lookup throws.
        /// </summary>
        private ClsDirittiGruppi GetDirittiGruppiGestitiByDB(Model.DB.DirittiGruppi ditteDB)
        {
            try
            {
                var dirittiGruppi = new ClsDirittiGruppi();
                dirittiGruppi.Codice = ditteDB.Codice;
                dirittiGruppi.CodGruppo = ditteDB.CodGruppo;
                // String == handles null without throwing, so a null flag reads as false instead
                // of failing.
                dirittiGruppi.CopiaFile = ditteDB.CopiaFile == "S" ? true : false;
                dirittiGruppi.Lettura = ditteDB.Lettura == "S" ? true : false;
                dirittiGruppi.Scrittura = ditteDB.Scrittura == "S" ? true : false;

                // The administrator override changes only the returned object. For example, a row
                // with Lettura "S", Scrittura "N" and CopiaFile "N" for an admin group comes back
                // with all three true, and calling Update on that object would then store "S" for
                // all three.
                var gruppo = ClsGruppi.GetByPk(dirittiGruppi.CodGruppo);
                if (gruppo != null && gruppo.IsAmministratore)
                {
                    dirittiGruppi.Scrittura = true;
                    dirittiGruppi.Lettura = true;
                    dirittiGruppi.CopiaFile = true;
                }

                dirittiGruppi.Tipo = ditteDB.Tipo;

                return dirittiGruppi;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDirittiGruppiGestitiByDB");
                return null;
            }

        }


        /// <summary>
        /// Inverse of GetDirittiGruppiGestitiByDB: true becomes "S", false becomes "N", and
        /// DescrizioneOggetto is dropped. If this returns null, the caller's next call throws and
        /// its own handler turns that into 0.
        /// </summary>
        private Model.DB.DirittiGruppi ValorizzaRecordDirittiGruppiByDB()
        {

            try
            {
                var dirittiGruppi = new Model.DB.DirittiGruppi();
                dirittiGruppi.Codice = this.Codice;
                dirittiGruppi.CodGruppo = this.CodGruppo;
                dirittiGruppi.CopiaFile = this.CopiaFile == true ? "S" : "N";
                dirittiGruppi.Lettura = this.Lettura == true ? "S" : "N";
                dirittiGruppi.Scrittura = this.Scrittura == true ? "S" : "N";
                dirittiGruppi.Tipo = this.Tipo;

                return dirittiGruppi;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordDirittiGruppiByDB");
                return null;
            }

        }

        /// <summary>
        /// Replaces every stored right of one object (tipo, codice) with the entries in lst. It
        /// first validates the object and the list, then deletes the existing rows and inserts the
        /// new ones as one command batch. It returns false on any rejection.
        /// </summary>
        public static bool SetDirittiGruppoDaOggetto(List<ClsDirittiGruppi> lst, string tipo, int codice)
        {
            #region DirittiGruppoDaOggetto
            bool result = true;
            try
            {
                // An invalid tipo returns at once; the later checks assume one of the three known
                // kinds.
                if (tipo != "C" && tipo != "F" && tipo != "T")
                {
                    ClsException.GestException(enumErrore.TipoNonValido, enumErrorType.ERRORE);
                    return false;
                }
                if (result)
                {
                    // For "T" and "C", the existence check is skipped when codice is 0, but the
                    // "F" check below runs even for 0.
                    if (tipo == "T" && codice != 0)
                    {
                        var tab = Tabelle.GetByPk(codice);
                        if (tab == null)
                        {
                            ClsException.GestException(enumErrore.TabellaCrittErrata, enumErrorType.ERRORE);
                            return false;
                        }

                    }
                    if (tipo == "C" && codice != 0)
                    {
                        //controllo che il codice esista
                        var tabellaProspettiva = TestataProspettiva.GetByPk(codice);
                        if (tabellaProspettiva == null)
                        {
                            // A missing object sets result to false but does not return, so the
                            // steps below are skipped only through the result checks.
                            result = false;
                            ClsException.GestException(enumErrore.CriterioInesistente, enumErrorType.ERRORE);
                        }
                    }
                    if (tipo == "F" && Fascicoli_Testa.GetByPk(codice) == null)
                    {
                        result = false;
                        ClsException.GestException(enumErrore.FascicoloInesistente, enumErrorType.ERRORE);
                    }
                }
                if (result)
                {
                    //assegna codice se è ancora 0
                    for (int i = 0; i < lst.Count; i++)
                    {
                        // This writes into the caller's own list items. With codice 15, an item
                        // whose Codice is null becomes 15, while an item with Codice 7 keeps 7 and
                        // is then rejected by the congruence check below.
                        if (lst[i].Codice == null || lst[i].Codice == 0)
                            lst[i].Codice = codice;
                    }
                    foreach (var item in lst)
                    {
                        // An unknown group marks the call as failed but the loop keeps going, so a
                        // later mismatch can still be reported; no error is raised for the unknown
                        // group itself.
                        if (Gruppi_Anagrafe.GetByPk(item.CodGruppo) == null)
                        {
                            result = false;
                            continue;
                        }
                        // Every entry must carry exactly this object's codice and tipo, since the
                        // delete below only clears rows of this object.
                        if (item.Codice != codice || item.Tipo != tipo)
                        {
                            ClsException.GestException(enumErrore.CodiceOggettoIncongruente, enumErrorType.ERRORE, codice.ToString(), item.Tipo, tipo);
                            return false;
                        }
                    }
                }
                // With codice 0, a valid call returns true without writing anything.
                if (result && codice != 0)
                {
                    // Existing rows are queued for deletion before the inserts, so re-inserting an
                    // unchanged group key does not collide. An empty lst therefore clears all
                    // rights of the object.
                    var dc = DirittiGruppi.GetByTipoCodice(tipo, codice);
                    var cmdCollection = new TnetSqlCommandCollection();
                    if (dc != null)
                    {
                        foreach (var item in dc)
                        {
                            cmdCollection.AddCommand(item.GetDeleteCommand());
                        }
                    }
                    foreach (var item in lst)
                    {
                        var dg = new DirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = item.Codice;
                        dg.CopiaFile = item.CopiaFile == true ? "S" : "N";
                        dg.Lettura = item.Lettura == true ? "S" : "N";
                        dg.Scrittura = item.Scrittura == true ? "S" : "N";
                        dg.Tipo = item.Tipo;
                        cmdCollection.AddCommand(dg.GetInsertCommand());
                    }
                    // All deletes and inserts go through a single ExecuteTransaction call rather
                    // than one call per row.
                    TnetSql.ExecuteTransaction(cmdCollection);
                }
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDirittiGruppoDaOggetto");
            }
            return result;
            #endregion DirittiGruppoDaOggetto
        }

        /// <summary>
        /// Replaces the rights of one group for one tipo. The inserted rows take CodGruppo and Tipo
        /// from each item, not from the arguments, so callers must fill the items to match.
        /// </summary>
        public static bool SetDirittiGruppoDaGruppo(List<ClsDirittiGruppi> lst, string tipo, string codGruppo)
        {
            #region DirittiGruppoDaGruppo
            bool result = true;
            try
            {
                // Unlike SetDirittiGruppoDaOggetto, this does not return here; the false result
                // just skips the group check and the write.
                if (tipo != "C" && tipo != "F" && tipo != "T")
                {
                    result = false;
                    ClsException.GestException(enumErrore.TipoNonValido, enumErrorType.ERRORE);
                }
                if (result && Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    result = false;
                    ClsException.GestException(enumErrore.GruppoInesistente, enumErrorType.ERRORE);
                }
                if (result)
                {
                    // Only rows of this group for this tipo are deleted, so rights of the group on
                    // other kinds are left as they are.
                    var dgAll = DirittiGruppi.GetByTipoCodiceGruppo(tipo, codGruppo);
                    var cmdCollection = new TnetSqlCommandCollection();
                    if (dgAll != null)
                    {
                        foreach (var item in dgAll)
                        {
                            cmdCollection.AddCommand(item.GetDeleteCommand());
                        }
                    }
                    foreach (var item in lst)
                    {
                        var dg = new DirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = item.Codice;
                        dg.CopiaFile = item.CopiaFile == true ? "S" : "N";
                        dg.Lettura = item.Lettura == true ? "S" : "N";
                        dg.Scrittura = item.Scrittura == true ? "S" : "N";
                        dg.Tipo = item.Tipo;
                        cmdCollection.AddCommand(dg.GetInsertCommand());
                    }
                    TnetSql.ExecuteTransaction(cmdCollection);
                }
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetDirittiGruppoDaGruppo");
            }
            return result;
            #endregion DirittiGruppoDaGruppo
        }

        /// <summary>
        /// Builds, without running them, the commands that replace all rights of a group across the
        /// three kinds "C", "F" and "T". The caller can then run them inside its own transaction.
        /// It returns null if the group does not exist or an error occurs.
        /// </summary>
        public static TnetSqlCommandCollection SqlCommandSetDirittiGruppoDaGruppo(List<ClsDirittiGruppi> lst, string codGruppo)
        {
            #region DirittiGruppoDaGruppo
            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();
            bool result = true;
            try
            {
                if (result && Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    result = false;
                    ClsException.GestException(enumErrore.GruppoInesistente, enumErrorType.ERRORE);
                }
                if (result)
                {
                    var lstDirittiCollection = new Model.DB.DirittiGruppi_Collection();
                    // The three kinds are loaded one by one and merged, so the delete list covers
                    // every row of the group whatever its tipo.
                    var lstDirittiCollectionC = DirittiGruppi.GetByTipoCodiceGruppo("C", codGruppo);
                    var lstDirittiCollectionF = DirittiGruppi.GetByTipoCodiceGruppo("F", codGruppo);
                    var lstDirittiCollectionT = DirittiGruppi.GetByTipoCodiceGruppo("T", codGruppo);
                    if (lstDirittiCollectionC != null)
                        lstDirittiCollection.AddRange(lstDirittiCollectionC);
                    if (lstDirittiCollectionF != null)
                        lstDirittiCollection.AddRange(lstDirittiCollectionF);
                    if (lstDirittiCollectionT != null)
                        lstDirittiCollection.AddRange(lstDirittiCollectionT);
                    if (lstDirittiCollection != null)
                    {
                        foreach (var item in lstDirittiCollection)
                        {
                            cmdCollection.AddCommand(item.GetDeleteCommand());
                        }
                    }
                    // As in the other setters, each inserted row keeps the item's own CodGruppo
                    // and Tipo.
                    foreach (var item in lst)
                    {
                        var dg = new DirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = item.Codice;
                        dg.CopiaFile = item.CopiaFile == true ? "S" : "N";
                        dg.Lettura = item.Lettura == true ? "S" : "N";
                        dg.Scrittura = item.Scrittura == true ? "S" : "N";
                        dg.Tipo = item.Tipo;
                        cmdCollection.AddCommand(dg.GetInsertCommand());
                    }
                }
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SqlCommandSetDirittiGruppoDaGruppo");
            }
            // Commands already queued are discarded on failure, so the caller gets either the full
            // batch or null.
            if (result)
                return cmdCollection;
            else
                return null;
            #endregion DirittiGruppoDaGruppo
        }

        /// <summary>
        /// questo metodo legge la lista di diritti relativa ad un oggetto di tipo tipo con codice codice
        /// </summary>
        /// <param name="lst"></param>
        /// <param name="tipo"></param>
        /// <param name="codice"></param>
        /// <returns></returns>
        public static bool GetDirittiGruppiDaOggetto(string tipo, int codice, out List<ClsDirittiGruppi> lst)
        {
            #region DirittiGruppoDaOggetto
            // lst is created before the try, so the caller always gets a non-null list, even if
            // partly filled, when this returns false.
            bool result = false;
            lst = new List<ClsDirittiGruppi>();
            try
            {
                var dgCollection = new Model.DB.DirittiGruppi_Collection();
                dgCollection = DirittiGruppi.GetByTipoCodice(tipo, codice);
                if (dgCollection != null)
                {
                    foreach (var item in dgCollection)
                    {
                        var dg = new ClsDirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = item.Codice;
                        dg.Tipo = item.Tipo;
                        // Equals is called on the stored string, so a null flag throws here, and
                        // the catch turns that into a false result.
                        dg.CopiaFile = item.CopiaFile.Equals("S") ? true : false;
                        dg.Lettura = item.Lettura.Equals("S") ? true : false;
                        dg.Scrittura = item.Scrittura.Equals("S") ? true : false;

                        // One group lookup is made for each row to apply the administrator
                        // override.
                        var gruppo = ClsGruppi.GetByPk(dg.CodGruppo);
                        if (gruppo != null && gruppo.IsAmministratore)
                        {
                            dg.Scrittura = true;
                            dg.Lettura = true;
                            dg.CopiaFile = true;
                        }

                        lst.Add(dg);
                    }
                }

                // Adds an all-false entry for each registered group that has no row for this
                // object. For example, with groups A, B and C and a stored row for A only, lst
                // ends with three entries, and B and C have every right false. In this overload
                // these defaults get no administrator override.
                var gaCollection = Gruppi_Anagrafe.GetAllCollection();
                bool exists = false;
                if (gaCollection != null)
                {
                    foreach (var item in gaCollection)
                    {
                        // exists is reset for each group; the inner loop is a linear scan of lst,
                        // so cost grows with groups times entries.
                        exists = false;
                        foreach (var itemDG in lst)
                        {
                            if (item.CodGruppo == itemDG.CodGruppo)
                            {
                                exists = true;
                                break;
                            }
                        }
                        if (!exists)
                        {
                            var dg = new ClsDirittiGruppi();
                            dg.CodGruppo = item.CodGruppo;
                            dg.Codice = codice;
                            dg.Tipo = tipo;
                            dg.CopiaFile = false;
                            dg.Lettura = false;
                            dg.Scrittura = false;
                            lst.Add(dg);
                        }
                    }
                }
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDirittiGruppiDaOggetto");
            }
            return result;
            #endregion DirittiGruppoDaOggetto
        }

        /// <summary>
        /// Same merge as the out-parameter overload, but with no try/catch, so lookup failures
        /// propagate to the caller.
        /// </summary>
        public static List<ClsDirittiGruppi> GetDirittiGruppiDaOggetto(string tipo, int codice)
        {
            #region DirittiGruppoDaOggetto
            List<ClsDirittiGruppi> lst = new List<ClsDirittiGruppi>();
            var dgCollection = new Model.DB.DirittiGruppi_Collection();
            dgCollection = DirittiGruppi.GetByTipoCodice(tipo, codice);
            if (dgCollection != null)
            {
                foreach (var item in dgCollection)
                {
                    var dg = new ClsDirittiGruppi();
                    dg.CodGruppo = item.CodGruppo;
                    dg.Codice = item.Codice;
                    dg.Tipo = item.Tipo;
                    dg.CopiaFile = item.CopiaFile.Equals("S") ? true : false;
                    dg.Lettura = item.Lettura.Equals("S") ? true : false;
                    dg.Scrittura = item.Scrittura.Equals("S") ? true : false;

                    var gruppo = ClsGruppi.GetByPk(dg.CodGruppo);
                    if (gruppo != null && gruppo.IsAmministratore)
                    {
                        dg.Scrittura = true;
                        dg.Lettura = true;
                        dg.CopiaFile = true;
                    }

                    lst.Add(dg);
                }
            }

            var gaCollection = Gruppi_Anagrafe.GetAllCollection();
            bool exists = false;
            if (gaCollection != null)
            {
                foreach (var item in gaCollection)
                {
                    exists = false;
                    foreach (var itemDG in lst)
                    {
                        if (item.CodGruppo == itemDG.CodGruppo)
                        {
                            exists = true;
                            break;
                        }
                    }
                    if (!exists)
                    {
                        var dg = new ClsDirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = codice;
                        dg.Tipo = tipo;
                        dg.CopiaFile = false;
                        dg.Lettura = false;
                        dg.Scrittura = false;

                        // Unlike the out-parameter overload, default entries for administrator
                        // groups get all rights true, except when tipo is "F".
                        if (tipo != "F")
                        {
                            var gruppo = ClsGruppi.GetByPk(dg.CodGruppo);
                            if (gruppo != null && gruppo.IsAmministratore)
                            {
                                dg.Scrittura = true;
                                dg.Lettura = true;
                                dg.CopiaFile = true;
                            }
                        }

                        lst.Add(dg);
                    }
                }
            }

            return lst;
            #endregion DirittiGruppoDaOggetto
        }

        /// <summary>
        /// List of business objects returned by GetAllCollection; TotaleRighePerPaginazione is a
        /// plain stored value, and GetAllCollection leaves it at 0.
        /// </summary>
        [Serializable()]
        public class DirittiGruppi_Collection : List<ClsDirittiGruppi>
        {
            private int _totaleRighePerPaginazione;
            public DirittiGruppi_Collection() : base() { }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }



        /// <summary>
        /// For one group and one tipo, lists an entry for every object of that kind, each with its
        /// description. Stored rows come first, then all-false defaults for objects without a row.
        /// Returns null on error, and an empty list for a tipo other than "T", "C" or "F".
        /// </summary>
        public static List<ClsDirittiGruppi> GetDirittiGruppiDaGruppi(string tipo, string codGruppo)
        {
            #region DirittiGruppoDaGruppi
            var dgLST = new List<ClsDirittiGruppi>();
            try
            {
                var dgCollection = new Model.DB.DirittiGruppi_Collection();
                dgCollection = DirittiGruppi.GetByTipoCodiceGruppo(tipo, codGruppo);
                if (dgCollection != null)
                {
                    foreach (var item in dgCollection)
                    {
                        var dg = new ClsDirittiGruppi();
                        dg.CodGruppo = item.CodGruppo;
                        dg.Codice = item.Codice;
                        // A stored row whose object no longer exists is dropped, and in that case
                        // its rights and description are never read. The admin override is not
                        // applied to stored rows in this method.
                        if (tipo == "T")
                        {
                            var tab = Tabelle.GetByPk(item.Codice);
                            if (tab != null)
                            {
                                dg.DescrizioneOggetto = tab.Descrizione;
                                dg.Tipo = item.Tipo;
                                dg.CopiaFile = item.CopiaFile.Equals("S") ? true : false;
                                dg.Lettura = item.Lettura.Equals("S") ? true : false;
                                dg.Scrittura = item.Scrittura.Equals("S") ? true : false;
                                dgLST.Add(dg);
                            }
                        }
                        else if (tipo == "C")
                        {
                            var tabellaProspettiva = TestataProspettiva.GetByPk(item.Codice);
                            if (tabellaProspettiva != null)
                            {
                                dg.DescrizioneOggetto = tabellaProspettiva.Descrizione;
                                dg.Tipo = item.Tipo;
                                dg.CopiaFile = item.CopiaFile.Equals("S") ? true : false;
                                dg.Lettura = item.Lettura.Equals("S") ? true : false;
                                dg.Scrittura = item.Scrittura.Equals("S") ? true : false;
                                dgLST.Add(dg);
                            }
                        }
                        else if (tipo == "F")
                        {
                            var testaFasc = Fascicoli_Testa.GetByPk(item.Codice);
                            if (testaFasc != null)
                            {
                                dg.DescrizioneOggetto = testaFasc.Descrizione;
                                dg.Tipo = item.Tipo;
                                dg.CopiaFile = item.CopiaFile.Equals("S") ? true : false;
                                dg.Lettura = item.Lettura.Equals("S") ? true : false;
                                dg.Scrittura = item.Scrittura.Equals("S") ? true : false;
                                dgLST.Add(dg);
                            }
                        }
                    }
                }

                // Defaults are matched on Codice alone, because every entry in dgLST already
                // belongs to this group and tipo.
                if (tipo == "C")
                {
                    var tpCollection = TestataProspettiva.GetAllCollection();
                    bool exists = false;
                    if (tpCollection != null)
                    {
                        foreach (var item in tpCollection)
                        {
                            exists = false;
                            foreach (var itemDG in dgLST)
                            {
                                if (item.Codice == itemDG.Codice)
                                {
                                    exists = true;
                                    break;
                                }
                            }
                            if (!exists)
                            {
                                var dg = new ClsDirittiGruppi();
                                dg.CodGruppo = codGruppo;
                                dg.Codice = item.Codice;
                                dg.Tipo = tipo;
                                dg.DescrizioneOggetto = item.Descrizione;
                                dg.CopiaFile = false;
                                dg.Lettura = false;
                                dg.Scrittura = false;
                                // An administrator group's default entries for "C" and "T" get all
                                // rights true, but "F" defaults below stay false. For example, an
                                // admin group with no rows sees every perspective with full rights
                                // and every file with none.
                                var gruppo = ClsGruppi.GetByPk(dg.CodGruppo);
                                if (gruppo != null && gruppo.IsAmministratore)
                                {
                                    dg.Scrittura = true;
                                    dg.Lettura = true;
                                    dg.CopiaFile = true;
                                }

                                dgLST.Add(dg);
                            }
                        }
                    }
                }
                else if (tipo == "T")
                {
                    var tbCollection = Tabelle.GetAllCollection();
                    bool exists = false;
                    if (tbCollection != null)
                    {
                        foreach (var item in tbCollection)
                        {
                            exists = false;
                            foreach (var itemDG in dgLST)
                            {
                                if (item.Codice == itemDG.Codice)
                                {
                                    exists = true;
                                    break;
                                }
                            }
                            if (!exists)
                            {
                                var dg = new ClsDirittiGruppi();
                                dg.CodGruppo = codGruppo;
                                dg.Codice = item.Codice;
                                dg.Tipo = tipo;
                                dg.DescrizioneOggetto = item.Descrizione;
                                dg.CopiaFile = false;
                                dg.Lettura = false;
                                dg.Scrittura = false;

                                var gruppo = ClsGruppi.GetByPk(dg.CodGruppo);
                                if (gruppo != null && gruppo.IsAmministratore)
                                {
                                    dg.Scrittura = true;
                                    dg.Lettura = true;
                                    dg.CopiaFile = true;
                                }

                                dgLST.Add(dg);
                            }
                        }
                    }
                }
                else if (tipo == "F")
                {
                    var ftCollection = Fascicoli_Testa.GetAllCollection();
                    bool exists = false;
                    if (ftCollection != null)
                    {
                        foreach (var item in ftCollection)
                        {
                            exists = false;
                            foreach (var itemDG in dgLST)
                            {
                                if (item.Codice == itemDG.Codice)
                                {
                                    exists = true;
                                    break;
                                }
                            }
                            if (!exists)
                            {
                                var dg = new ClsDirittiGruppi();
                                dg.CodGruppo = codGruppo;
                                dg.Codice = item.Codice;
                                dg.Tipo = tipo;
                                dg.DescrizioneOggetto = item.Descrizione;
                                dg.CopiaFile = false;
                                dg.Lettura = false;
                                dg.Scrittura = false;
                                dgLST.Add(dg);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any partial list is discarded so callers can tell failure (null) apart from an
                // empty result.
                dgLST = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDirittiGruppiDaGruppi");
            }
            return dgLST;
            #endregion DirittiGruppoDaGruppi
        }


        #endregion "metodi privati"
        #region DirittiGruppi

        /// <summary>
        /// Maps each business object to a model record in input order. A null input item is logged
        /// by GetDirittiGruppoDB and added as null, so the output has the same count as the input.
        /// </summary>
        public static List<Model.DB.DirittiGruppi> GetListaDirittiGruppiByBF(List<ClsDirittiGruppi> lstDirittiGruppi)
        {
            #region ListaDirittiGruppoByBF
            var lstDirittiGruppoDB = new List<Model.DB.DirittiGruppi>();
            try
            {
                foreach (var dirittiGruppoBF in lstDirittiGruppi)
                {
                    var da = GetDirittiGruppoDB(dirittiGruppoBF);
                    lstDirittiGruppoDB.Add(da);
                }
                return lstDirittiGruppoDB;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaDirittiGruppiByBF");
                return null;
            }
            #endregion ListaDirittiGruppoByBF
        }

        #endregion DirittiGruppi

        #region dev

        private static Lanveren.Model.DB.DirittiGruppi GetDirittiGruppoDB(ClsDirittiGruppi dirittiGruppoBF)
        {
            // Logs the null item and returns null instead of throwing, so a single null item does
            // not stop the list conversion.
            if (dirittiGruppoBF == null)
            {
                ClsException.GestException(enumErrore.AllegatoNULL, enumErrorType.ERRORE);
                return null;
            }

            // Uses the same "S"/"N" mapping as the instance record builder; DescrizioneOggetto is
            // not carried over.
            return new Lanveren.Model.DB.DirittiGruppi()
            {
                CodGruppo = dirittiGruppoBF.CodGruppo,
                Codice = dirittiGruppoBF.Codice,
                CopiaFile = dirittiGruppoBF.CopiaFile == true ? "S" : "N",
                Lettura = dirittiGruppoBF.Lettura == true ? "S" : "N",
                Scrittura = dirittiGruppoBF.Scrittura == true ? "S" : "N",
                Tipo = dirittiGruppoBF.Tipo
            };

        }


        #endregion dev
    }
}

/*
 * Reads and writes the read, write and conservazione-sost flags that tie a group to a company,
 * kept in DirittiGruppiDitta rows as "S"/"N" text. The data can be seen from either side: by
 * group, with one entry per company, or by company, with one entry per group. The Get methods load
 * the stored rows, turn the flags into bools, then add all-false entries for each company or group
 * that has no row, so callers get a full grid. The Set methods replace every stored row for one
 * group or company: delete commands for the existing rows are queued before the insert commands
 * for the list, and both run in one TnetSql.ExecuteTransaction call. Failures go to
 * ClsException.GestException and come back to the caller as false or null.
 */
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.Model.DB;
using System.Collections.Generic;
using ClsException = Lanveren.BusinessObject.Utilities.Utility.ClsException;
using enumErrore = Lanveren.BusinessObject.Utilities.Utility.enumErrore;
using enumErrorType = Lanveren.BusinessObject.Utilities.Utility.enumErrorType;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsDirittiGruppiDitta : Cls_Base
    {
		//Settaggio Costanti
		private const string NomeClasse = "ClsDirittiGruppiDitta";
		public static object senderStatico;

		//Proprietа Private
		private string codGruppo;
		private string codiceDitta;
		/// <summary>
		/// The three flags are bools here, while DirittiGruppiDitta stores them as "S"/"N"; the
		/// static methods below convert in both directions.
		/// </summary>
		private bool lettura;
		private bool scrittura;
		private bool conservazionesost;
		/// <summary>
		/// The sender goes to Cls_Base. The Get methods below build their entries with a null
		/// sender.
		/// </summary>
		public ClsDirittiGruppiDitta(object sender) : base(sender) { }

		#region Getters/Setters Campi Db
		public string CodGruppo { get => codGruppo; set => codGruppo = value; }
		public string CodiceDitta { get => codiceDitta; set => codiceDitta = value; }

        public bool Lettura
        {
            get => lettura;
            set => lettura = value;
        }

        public bool Scrittura
        {
            get => scrittura;
            set => scrittura = value;
        }

        public bool ConservazioneSost
        {
            get => conservazionesost;
            set => conservazionesost = value;
        }
        #endregion Getters/Setters Campi Db
        #region GESTIONE GRUPPO_DITTE

        /// <summary>
        /// Replaces all rights of group codGruppo with the contents of lst and returns true only if
        /// validation passed and the transaction ran without an exception. An empty lst passes
        /// validation, so every stored row of the group is deleted and none is inserted.
        /// </summary>
        public static bool SetDirittiGruppoDittaDaGruppi(List<ClsDirittiGruppiDitta> lst, string codGruppo)
        {
            bool bReturn = true;
            try
            {
                if (bReturn)//controllo gruppo passato come parametro.
                {
                    foreach (ClsDirittiGruppiDitta Diritto in lst)//controllo che tutti i gruppi used in lst siano anche in codGruppo
                    {

                        // An item whose group is not in Gruppi_Anagrafe fails silently, while a
                        // known group that differs from codGruppo raises warning 228. The loop
                        // does not stop at the first failure, so one warning can be raised for
                        // each mismatched item.
                        if (Gruppi_Anagrafe.GetByPk(Diritto.CodGruppo) == null) bReturn = false;
                        else if (Diritto.CodGruppo != codGruppo)
                        {
                            bReturn = false;
                            ClsException.GestException(enumErrore.ERROR_GESTORE_FRAMEWORK_228, enumErrorType.ATTENZIONE);
                        }

                    }
                }


                if (bReturn)
                {


                    // The deletes are added before the inserts in the same collection, so the
                    // transaction first clears the group's rows and then writes lst. The stored
                    // set therefore ends up matching lst, with no leftover rows for companies that
                    // are no longer listed.
                    DirittiGruppiDitta_Collection lstDelete = DirittiGruppiDitta.GetByGruppo(codGruppo);//ne prendo una lista
                    TnetSqlCommandCollection coll = new TnetSqlCommandCollection();//creo una collection

                    if (lstDelete != null)
                        foreach (DirittiGruppiDitta diritti in lstDelete)
                        {
                            coll.AddCommand(diritti.GetDeleteCommand());//e aggiungo alla collection tutte le delete con tutti questi codici gruppi
                        }


                    foreach (ClsDirittiGruppiDitta Diritto in lst)
                    {
                        DirittiGruppiDitta DirittoDitta = new DirittiGruppiDitta();
                        // The group code comes from the parameter. After the check above, it
                        // equals each item's own CodGruppo.
                        DirittoDitta.CodGruppo = codGruppo;
                        DirittoDitta.CodiceDitta = Diritto.CodiceDitta;
                        // A true flag becomes "S" and a false one becomes "N". For example,
                        // Lettura=true and Scrittura=false are stored as "S" and "N".
                        DirittoDitta.ConservazioneSost = Diritto.ConservazioneSost == true ? "S" : "N";
                        DirittoDitta.Lettura = Diritto.Lettura == true ? "S" : "N";
                        DirittoDitta.Scrittura = Diritto.Scrittura == true ? "S" : "N";
                        coll.AddCommand(DirittoDitta.GetInsertCommand());

                    }

                    // An exception thrown here or while building the commands is caught below, and
                    // the method then returns false.
                    TnetSql.ExecuteTransaction(coll);
                }


            }
            catch (System.Exception e)
            {
                bReturn = false;
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "SetDirittiGruppoDittaDaGruppi");
            }
            return bReturn;
        }

        /// <summary>
        /// Runs the same checks and builds the same delete-then-insert commands as
        /// SetDirittiGruppoDittaDaGruppi, but returns them unexecuted. The caller can then run
        /// them, for example, together with other commands in its own transaction.
        /// </summary>
        public static TnetSqlCommandCollection SqlCommandDirittiGruppoDittaDaGruppi(List<ClsDirittiGruppiDitta> lst, string codGruppo)
        {
            TnetSqlCommandCollection commandColl = new TnetSqlCommandCollection();
            bool bReturn = true;
            try
            {
                if (bReturn)//controllo gruppo passato come parametro.
                {
                    foreach (ClsDirittiGruppiDitta Diritto in lst)//controllo che tutti i gruppi used in lst siano anche in codGruppo
                    {

                        if (Gruppi_Anagrafe.GetByPk(Diritto.CodGruppo) == null) bReturn = false;
                        else if (Diritto.CodGruppo != codGruppo)
                        {
                            bReturn = false;
                            ClsException.GestException(enumErrore.ERROR_GESTORE_FRAMEWORK_228, enumErrorType.ATTENZIONE);
                        }

                    }
                }


                if (bReturn)
                {


                    DirittiGruppiDitta_Collection lstDelete = DirittiGruppiDitta.GetByGruppo(codGruppo);//ne prendo una lista


                    if (lstDelete != null)
                        foreach (DirittiGruppiDitta diritti in lstDelete)
                        {
                            commandColl.AddCommand(diritti.GetDeleteCommand());//e aggiungo alla collection tutte le delete con tutti questi codici gruppi
                        }


                    foreach (ClsDirittiGruppiDitta Diritto in lst)
                    {
                        DirittiGruppiDitta DirittoDitta = new DirittiGruppiDitta();
                        DirittoDitta.CodGruppo = codGruppo;
                        DirittoDitta.CodiceDitta = Diritto.CodiceDitta;
                        DirittoDitta.ConservazioneSost = Diritto.ConservazioneSost == true ? "S" : "N";
                        DirittoDitta.Lettura = Diritto.Lettura == true ? "S" : "N";
                        DirittoDitta.Scrittura = Diritto.Scrittura == true ? "S" : "N";
                        commandColl.AddCommand(DirittoDitta.GetInsertCommand());

                    }

                    // On success the collection is returned from inside the try. The code after
                    // the catch is reached only after a failed check or an exception.
                    return commandColl;
                }


            }
            catch (System.Exception e)
            {
                bReturn = false;
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "SqlCommandDirittiGruppoDittaDaGruppi");
            }
            if (bReturn) return commandColl;

            // Null means that either an item failed validation or an exception was logged. An
            // empty group with an empty lst still returns a non-null, empty collection.
            return null;
        }
        /// <summary>
        /// Returns one entry for each company for group codGruppo: stored rows first, then
        /// all-false entries for companies with no row. If an exception occurs, it returns null.
        /// </summary>
        public static List<ClsDirittiGruppiDitta> GetDirittiGruppiDittaDaGruppi(string codGruppo)
        {
            List<ClsDirittiGruppiDitta> lstReturn = new List<ClsDirittiGruppiDitta>();
            DirittiGruppiDitta_Collection DirittiDitta_Coll = new DirittiGruppiDitta_Collection();
            try
            {
                // This replaces the empty collection created above. If the lookup returns null,
                // the stored part of the list stays empty.
                DirittiDitta_Coll = DirittiGruppiDitta.GetByGruppo(codGruppo);


                if (DirittiDitta_Coll != null)
            foreach (DirittiGruppiDitta Diritto in DirittiDitta_Coll)
            {
                ClsDirittiGruppiDitta RecordDiritto = new ClsDirittiGruppiDitta(null);
                        RecordDiritto.CodGruppo = Diritto.CodGruppo;
                        RecordDiritto.CodiceDitta = Diritto.CodiceDitta;
                        // Only the exact text "S" counts as true, so "N", "s" or any other value
                        // gives false. A null column value would throw here and make the whole
                        // method return null.
                        RecordDiritto.ConservazioneSost = Diritto.ConservazioneSost.Equals("S") ? true : false;
                        RecordDiritto.Lettura = Diritto.Lettura.Equals("S") ? true : false;
                        RecordDiritto.Scrittura = Diritto.Scrittura.Equals("S") ? true : false;
                        lstReturn.Add(RecordDiritto);
            }




                // Fills the gaps with companies that have no stored row. For example, with
                // companies A, B and C and a stored row only for A, the result is A with its
                // stored flags, then B and C with every flag false.
                Ditte_Collection Ditte_Coll = Ditte.GetAllCollection();

                bool find = false;
                if (Ditte_Coll != null)
                foreach (Ditte ditta in Ditte_Coll)
                {
                    find = false;
                    // This is a linear scan of the list built so far, so the cost grows with
                    // companies times entries.
                    foreach (ClsDirittiGruppiDitta ds in lstReturn)
                        if (ditta.Codice == ds.CodiceDitta) 
                        { find = true; break; }
                    if (!find)
                    {
                        ClsDirittiGruppiDitta dirittoDaInserire = new ClsDirittiGruppiDitta(null);
                        dirittoDaInserire.CodiceDitta = ditta.Codice;
                        dirittoDaInserire.CodGruppo = codGruppo;
                        dirittoDaInserire.ConservazioneSost = false;
                        dirittoDaInserire.Lettura = false;
                        dirittoDaInserire.Scrittura = false;
                        lstReturn.Add(dirittoDaInserire);

                    }
                }


            }
            catch (System.Exception e)
            {
                // The partly built list is discarded, so callers must tell a null result (failure)
                // apart from an empty list.
                lstReturn = null;
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetDirittiGruppiDittaDaGruppi");
            }
            return lstReturn;
        }
        #endregion GESTIONE GRUPPO_DITTE

        #region GESTIONE DITTA_GRUPPI

        /// <summary>
        /// Replaces all rights of company codDitta with the contents of lst. Only the company is
        /// checked: if it is missing from Ditte, warning 227 is raised and false is returned. Each
        /// item's CodGruppo and CodiceDitta are written as given, with no check against codDitta or
        /// Gruppi_Anagrafe.
        /// </summary>
        public static bool SetDirittiGruppoDittaDaDitta(List<ClsDirittiGruppiDitta> lst, string codDitta)
        {
            bool bReturn = true;
            try
            {

                if (bReturn && Ditte.GetByPk(codDitta) == null)
                {
                    bReturn = false;
                    ClsException.GestException(enumErrore.ERROR_GESTORE_FRAMEWORK_227, enumErrorType.ATTENZIONE);
                }

                if (bReturn)
                {


                    // Every existing row for the company is queued for deletion before the
                    // inserts, so after the transaction only the groups in lst keep rights for it.
                    DirittiGruppiDitta_Collection lstDelete = DirittiGruppiDitta.GetByCodiceDitta(codDitta);//ne prendo una lista
                    TnetSqlCommandCollection coll = new TnetSqlCommandCollection();//creo una collection

                    if (lstDelete != null)
                        foreach (DirittiGruppiDitta diritti in lstDelete)
                        {
                            coll.AddCommand(diritti.GetDeleteCommand());
                        }
                    //e aggiungo alla collection tutte le delete con tutti questi codici gruppi


                    foreach (ClsDirittiGruppiDitta Diritto in lst)
                    {
                        DirittiGruppiDitta DirittoDitta = new DirittiGruppiDitta();
                        // Unlike the by-group Set, both codes come from the item. A row is
                        // therefore written under whatever company each item carries.
                        DirittoDitta.CodGruppo = Diritto.CodGruppo;
                        DirittoDitta.CodiceDitta = Diritto.CodiceDitta;
                        DirittoDitta.Lettura = Diritto.Lettura == true ? "S" : "N";
                        DirittoDitta.Scrittura = Diritto.Scrittura == true ? "S" : "N";
                        DirittoDitta.ConservazioneSost = Diritto.ConservazioneSost == true ? "S" : "N";
                        coll.AddCommand(DirittoDitta.GetInsertCommand());
                    }

                    // An exception from the transaction is caught below and turned into a false
                    // return.
                    TnetSql.ExecuteTransaction(coll);
                }


            }
            catch (System.Exception e)
            {
                bReturn = false;
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "SetDirittiGruppoDittaDaDitta");
            }
            return bReturn;
        }

        /// <summary>
        /// Mirrors GetDirittiGruppiDittaDaGruppi from the company side. It returns one entry for
        /// each group for codDitta, with stored flags where a row exists and all-false entries
        /// otherwise, or null after an exception.
        /// </summary>
        public static List<ClsDirittiGruppiDitta> GetDirittiGruppiDittaDaDitta(string codDitta)
        {
            List<ClsDirittiGruppiDitta> lstReturn = new List<ClsDirittiGruppiDitta>();
            try
            {
                DirittiGruppiDitta_Collection DirittiDitta_Coll = new DirittiGruppiDitta_Collection();
                // This replaces the empty collection created on the line above. If the lookup
                // returns null, only padded entries will be returned.
                DirittiDitta_Coll = DirittiGruppiDitta.GetByCodiceDitta(codDitta);


                if (DirittiDitta_Coll != null)
                    foreach (DirittiGruppiDitta Diritto in DirittiDitta_Coll)
                    {
                        ClsDirittiGruppiDitta RecordDiritto = new ClsDirittiGruppiDitta(null);
                        RecordDiritto.CodGruppo = Diritto.CodGruppo;
                        RecordDiritto.CodiceDitta = Diritto.CodiceDitta;
                        // Only the exact text "S" maps to true, just as in the by-group reader.
                        RecordDiritto.ConservazioneSost = Diritto.ConservazioneSost.Equals("S") ? true : false;
                        RecordDiritto.Lettura = Diritto.Lettura.Equals("S") ? true : false;
                        RecordDiritto.Scrittura = Diritto.Scrittura.Equals("S") ? true : false;
                        lstReturn.Add(RecordDiritto);
                    }




                // Every group in Gruppi_Anagrafe without a stored row for this company is added
                // with all flags false and CodiceDitta set to codDitta.
                Gruppi_Anagrafe_Collection GruppiAnag_Coll = Gruppi_Anagrafe.GetAllCollection();

                bool find = false;
                if (GruppiAnag_Coll != null)
                    foreach (Gruppi_Anagrafe gruppo in GruppiAnag_Coll)
                    {
                        find = false;
                        foreach (ClsDirittiGruppiDitta ds in lstReturn)
                            if (gruppo.CodGruppo == ds.CodGruppo)
                            { find = true; break; }
                        if (!find)
                        {
                            ClsDirittiGruppiDitta dirittoDaInserire = new ClsDirittiGruppiDitta(null);
                            dirittoDaInserire.CodiceDitta = codDitta;
                            dirittoDaInserire.CodGruppo = gruppo.CodGruppo;
                            dirittoDaInserire.ConservazioneSost = false;
                            dirittoDaInserire.Lettura = false;
                            dirittoDaInserire.Scrittura = false;
                            lstReturn.Add(dirittoDaInserire);

                        }
                    }


            }
            catch (System.Exception e)
            {
                // The partial list is discarded, and null tells the caller that the read failed.
                lstReturn = null;
                ClsException.GestException(e.ToString(), enumErrorType.ERRORE, "GetDirittiGruppiDittaDaDitta");
            }
            return lstReturn;
        }
		#endregion GESTIONE DITTA_GRUPPI
        }
        }

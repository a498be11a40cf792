/*
 * Reads and writes the rows that associate a company code (CodiceDittaBF) with registry company
 * codes, converting the stored "S"/"N" flag to and from a bool. Several readers load the whole
 * table through GetAllCollection and filter it in memory by exact string comparison. The other two
 * readers, for the default row and the described list, use dedicated queries that also fill
 * DescrDittaImpronta. SetAssociazione validates a company's new list, then deletes its old rows
 * and inserts the new ones in one ExecuteTransaction call. Errors are logged through ClsException
 * and surface as false or null. A List-based collection type carries an extra row total for
 * paging.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Business wrapper over AS_ZalveNix_DitteBFDitteImpronta rows linking a company code
    /// (CodiceDittaBF) to registry companies; the database stores Predefinito as "S"/"N" while this
    /// class exposes it as a bool.
    /// </summary>
    public class ClsZalveNixDitteBFDitteImpronta : Cls_Base
    {
        #region costanti e variabili

        private const string NomeClasse = "ClsZalveNixDitteBFDitteImpronta";

        private string codiceDittaBF;
        private string codiceAnagrafeDittaImprInf;
        private bool predefinito;

        #endregion

        #region Metodi

        public ClsZalveNixDitteBFDitteImpronta()
        {

        }

        public ClsZalveNixDitteBFDitteImpronta(Object sender)
            : base(sender)
        {

        }

        public string CodiceDittaBF
        {
            get { return codiceDittaBF; }
            set { codiceDittaBF = value; }
        }

        public string CodiceAnagrafeDittaImprInf
        {
            get { return codiceAnagrafeDittaImprInf; }
            set { codiceAnagrafeDittaImprInf = value; }
        }

        public bool Predefinito
        {
            get { return predefinito; }
            set { predefinito = value; }
        }


        /// <summary>
        /// Only GetPredefinitoByCodiceDittaBF and GetDitteImprontaConDescrizione fill this
        /// description. The other readers leave it null.
        /// </summary>
        public string DescrDittaImpronta { get; set; }

        /// <summary>
        /// Returns null both when no default row exists and when an exception was logged. Any
        /// stored flag other than exactly "S", such as "N", null or "s", becomes false.
        /// </summary>
        public static ClsZalveNixDitteBFDitteImpronta GetPredefinitoByCodiceDittaBF(string codiceDitta)
        {
            ClsZalveNixDitteBFDitteImpronta risultato = new ClsZalveNixDitteBFDitteImpronta();
            try
            {
                AS_ZalveNix_DitteBFDitteImpronta obj = new AS_ZalveNix_DitteBFDitteImpronta();
                obj = AS_ZalveNix_DitteBFDitteImpronta.GetPredefinitoByCodiceDittaBF(codiceDitta);
                if (obj != null)
                {
                    risultato.CodiceAnagrafeDittaImprInf = obj.CodiceAnagrafeDittaImprInf;
                    risultato.CodiceDittaBF = obj.CodiceDittaBF;
                    risultato.Predefinito = obj.Predefinito == "S" ? true : false;
                    risultato.DescrDittaImpronta = obj.DescrDittaImpronta;
                    return risultato;
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetPredefinitoByCodiceDittaBF");
                return null;
            }
        }

        /// <summary>
        /// Replaces all associations of codDitta with lst. Validation failures return false before
        /// ExecuteTransaction, so the stored rows stay unchanged. A null lst throws at lst.Count,
        /// which is logged, and false is returned.
        /// </summary>
        public bool SetAssociazione(List<ClsZalveNixDitteBFDitteImpronta> lst, string codDitta)
        {
            bool ritorno = true;
            try
            {
                // This compares every pair of entries by registry code. Example: codes A, B, A
                // match at i=0, j=2, so the method returns false before any database read. Two
                // null codes also compare equal with == and count as a duplicate.
                for (int i = 0; i < lst.Count; i++)
                {
                    for (int j = 0; j < lst.Count; j++)
                    {
                        if (i != j && lst[i].codiceAnagrafeDittaImprInf == lst[j].codiceAnagrafeDittaImprInf)
                        {
                            ClsException.GestException("Codice ditta duplicato.", enumErrorType.ERRORE, "SetAssociazione");
                            return false;
                        }
                    }
                }
                // The whole table is loaded, and only rows whose CodiceDittaBF equals codDitta
                // exactly are queued for deletion.
                AS_ZalveNix_DitteBFDitteImpronta_Collection ColDelete =
                        AS_ZalveNix_DitteBFDitteImpronta.GetAllCollection();
                TnetSqlCommandCollection colComDel = new TnetSqlCommandCollection();
                if (ColDelete != null)
                {

                    foreach (var conf in ColDelete)
                    {
                        if (conf.CodiceDittaBF == codDitta)
                        {
                            colComDel.AddCommand(conf.GetDeleteCommand());
                        }
                    }
                }
                foreach (var item in lst)
                {
                    AS_ZalveNix_DitteBFDitteImpronta temp = new AS_ZalveNix_DitteBFDitteImpronta();
                    temp.CodiceDittaBF = codDitta;
                    // Only null is refused here. An empty string passes. Returning at this point
                    // skips ExecuteTransaction, so the deletes queued above never run.
                    if (item.codiceAnagrafeDittaImprInf == null)
                    {
                        ritorno = false;
                        ClsException.GestException("Codice ditta obbligatorio", enumErrorType.ERRORE, "SetAssociazione");
                        return false;
                    }
                    temp.CodiceAnagrafeDittaImprInf = item.CodiceAnagrafeDittaImprInf;
                    // The bool is stored back in the "S"/"N" form that the readers in this class
                    // decode.
                    temp.Predefinito = item.Predefinito == true ? "S" : "N";
                    colComDel.AddCommand(temp.GetInsertCommand());
                }

                // Deletes were queued before inserts, so re-saving an existing pair removes it
                // first, inside the same call.
                TnetSql.ExecuteTransaction(colComDel);
            }
            catch (Exception ex)
            {
                ritorno = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SetAssociazione");
            }
            return ritorno;
        }

        /// <summary>
        /// On success, lst holds the rows of codDitta, or is empty if there are none, and the
        /// method returns true. On error, lst is null and it returns false. DescrDittaImpronta is
        /// not filled.
        /// </summary>
        public bool GetAssociazione(string codDitta, out List<ClsZalveNixDitteBFDitteImpronta> lst)
        {
            bool ritorno = false;
            List<ClsZalveNixDitteBFDitteImpronta> risultato = new List<ClsZalveNixDitteBFDitteImpronta>();
            try
            {
                AS_ZalveNix_DitteBFDitteImpronta_Collection colEntita =
                        new AS_ZalveNix_DitteBFDitteImpronta_Collection();
                colEntita = AS_ZalveNix_DitteBFDitteImpronta.GetAllCollection();
                if (colEntita != null)
                {
                    foreach (var item in colEntita)
                    {
                        if (item.CodiceDittaBF == codDitta)
                        {
                            ClsZalveNixDitteBFDitteImpronta temp = new ClsZalveNixDitteBFDitteImpronta();
                            temp.CodiceAnagrafeDittaImprInf = item.CodiceAnagrafeDittaImprInf;
                            temp.CodiceDittaBF = codDitta;
                            temp.Predefinito = item.Predefinito == "S" ? true : false;
                            risultato.Add(temp);
                        }
                    }
                }
                ritorno = true;
            }
            catch (Exception ex)
            {
                ritorno = false;
                risultato = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAssociazione");
            }
            lst = risultato;
            return ritorno;
        }

        /// <summary>
        /// Collects rows that belong to any other company. Each result carries the row's registry
        /// code, but CodiceDittaBF is set to the codDitta argument, and Predefinito keeps its
        /// default of false.
        /// </summary>
        public bool GetAssociazioneTranneCorrente(string codDitta, out List<ClsZalveNixDitteBFDitteImpronta> lst)
        {
            bool ritorno = false;
            List<ClsZalveNixDitteBFDitteImpronta> risultato = new List<ClsZalveNixDitteBFDitteImpronta>();
            try
            {
                AS_ZalveNix_DitteBFDitteImpronta_Collection colEntita =
                        new AS_ZalveNix_DitteBFDitteImpronta_Collection();
                colEntita = AS_ZalveNix_DitteBFDitteImpronta.GetAllCollection();
                if (colEntita != null)
                {
                    foreach (var item in colEntita)
                    {
                        if (item.CodiceDittaBF != codDitta)
                        {
                            ClsZalveNixDitteBFDitteImpronta temp = new ClsZalveNixDitteBFDitteImpronta();
                            temp.CodiceAnagrafeDittaImprInf = item.CodiceAnagrafeDittaImprInf;
                            temp.CodiceDittaBF = codDitta;
                            risultato.Add(temp);
                        }
                    }
                }
                ritorno = true;
            }
            catch (Exception ex)
            {
                ritorno = false;
                risultato = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAssociazioneTranneCorrente");
            }
            lst = risultato;
            return ritorno;
        }

        /// <summary>
        /// Returns true if any item's CodiceDittaBF equals codDitta, scanning the whole list. A
        /// null list or a null CodiceDittaBF throws, which is logged, and the value reached so far
        /// is returned. A match found before the null still gives true.
        /// </summary>
        public bool IsAssociazioneEsistente(string codDitta, List<ClsZalveNixDitteBFDitteImpronta> lst)
        {
            bool risultato = false;
            try
            {
                foreach (var item in lst)
                {
                    if (item.CodiceDittaBF.Equals(codDitta))
                    {
                        risultato = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsAssociazioneEsistente");
            }
            return risultato;
        }

        /// <summary>
        /// Deletes the single row keyed by the company code and the registry code. Any exception
        /// from the lookup or the delete is logged and reported as false.
        /// </summary>
        public bool EliminaAssociazione(string codDitta, string codice)
        {
            bool ritorno = true;
            try
            {
                AS_ZalveNix_DitteBFDitteImpronta.GetByPk(codDitta, codice).Delete();
            }
            catch (Exception ex)
            {
                ritorno = false;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaAssociazione");
            }
            return ritorno;
        }


        /// <summary>
        /// Returns an empty collection when nothing matches, and null after a logged error.
        /// TotaleRighePerPaginazione is not set here, so it stays 0.
        /// </summary>
        public static ClsZalveNixDitteBFDitteImpronta_Collection GetDitteImprontaConDescrizione(string codiceDitta)
        {
            ClsZalveNixDitteBFDitteImpronta_Collection risultato = new ClsZalveNixDitteBFDitteImpronta_Collection();
            try
            {
                AS_ZalveNix_DitteBFDitteImpronta_Collection col = new AS_ZalveNix_DitteBFDitteImpronta_Collection();
                col = AS_ZalveNix_DitteBFDitteImpronta.GetDitteImprontaConDescrizione(codiceDitta);
                if (col != null)
                {
                    foreach (var item in col)
                    {
                        var temp = new ClsZalveNixDitteBFDitteImpronta();
                        temp.CodiceAnagrafeDittaImprInf = item.CodiceAnagrafeDittaImprInf;
                        temp.CodiceDittaBF = item.CodiceDittaBF;
                        temp.Predefinito = item.Predefinito == "S" ? true : false;
                        temp.DescrDittaImpronta = item.DescrDittaImpronta;
                        risultato.Add(temp);
                    }
                }
                return risultato;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDitteImprontaConDescrizione");
                return null;
            }
        }

        #endregion
    }

    /// <summary>
    /// A List of business objects with a settable paging total. That total is independent of Count
    /// and stays 0 until someone assigns it.
    /// </summary>
    [Serializable]
    public class ClsZalveNixDitteBFDitteImpronta_Collection : List<ClsZalveNixDitteBFDitteImpronta>
    {
        #region costanti e variabili
        private int _totaleRighePerPaginazione;
        #endregion

        #region proprietà

        public ClsZalveNixDitteBFDitteImpronta_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion
    }
}

/*
 * Holds group–user membership as rows of a group code, a user login and an associated flag, and
 * moves them between screen lists and the Gruppi_AssociazioneUtenti table. The Get methods load
 * the whole association table and filter it in memory. For one group they return every known user,
 * and for one user every known group, each row flagged associated or not. The Set methods take
 * such a list back and rewrite that group's or that user's rows as one batch of delete and insert
 * commands. Every public static method logs through ClsException and returns false instead of
 * throwing.
 */
using System;
using System.Collections.Generic;

using System.Xml.Serialization;

using System.Data.SqlClient;
using Lanveren.Model.DB;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
namespace Lanveren.BusinessObject.GestoreFramework 
{
    /// <summary>
    /// One row of a membership list: a group, a user, whether they are linked, and the user's note
    /// for display.
    /// </summary>
    public class ClsAssociazioneGruppiUtenti : Cls_Base
    {
        private const string NomeClasse = "ClsAssociazioneGruppiUtenti";

        public static object senderStatico;
        
        #region Attributi
        private string _codGruppo;
        private string _utente;
        private bool _isAssociato;
        /// <summary>
        /// Starts empty, so rows built without a user lookup, such as those from
        /// GetAssociazioneUtenti, carry an empty note rather than null.
        /// </summary>
        private string _noteUtente = "";
        #endregion
        #region Costruttori
        public ClsAssociazioneGruppiUtenti()
            : base()
        { }

        public ClsAssociazioneGruppiUtenti(object sender)
            : base(sender)
        { }
        #endregion
        #region Proprietà
        public string CodGruppo { get { return _codGruppo; } set { _codGruppo = value; } }
        public string Utente { get { return _utente; } set { _utente = value; } }
        /// <summary>
        /// True for rows found in the association table, false for rows added only so the caller
        /// can choose them.
        /// </summary>
        public bool IsAssociato { get { return _isAssociato; } set { _isAssociato = value; } }
        public string NoteUtente { get { return _noteUtente; } set { _noteUtente = value; } }
        #endregion

        /// <summary>
        /// Replaces every association of codGruppo with the users flagged in lst. For example, with
        /// stored rows (G,a),(G,b) and lst holding a and c flagged and b unflagged, the batch
        /// deletes (G,a) and (G,b) and then inserts (G,a) and (G,c). Returns true only if the batch
        /// ran without an exception.
        /// </summary>
        public static bool SetAssociazioneGruppi(List<ClsAssociazioneGruppiUtenti> lst, string codGruppo)
        {
            bool blnRet = true;
            try
            {
                // The whole table is read and filtered here in memory, since no filtered query is
                // used.
                Gruppi_AssociazioneUtenti_Collection AssociazioniGruppiBatch = Gruppi_AssociazioneUtenti.GetAllCollection();
                TnetSqlCommandCollection cmdCol = new TnetSqlCommandCollection();
                
                // A null collection means there are no stored rows to delete, so the batch holds
                // only inserts.
                if (AssociazioniGruppiBatch != null)
                {
                    foreach (Gruppi_AssociazioneUtenti assocGruppi in AssociazioniGruppiBatch)
                    {
                        if (assocGruppi.CodGruppo == codGruppo)
                        {
                            // Deletes are queued before any insert, so re-adding a user who is
                            // already linked does not collide with the stored row.
                            cmdCol.AddCommand(assocGruppi.GetDeleteCommand());
                        }
                    }
                }
                foreach (ClsAssociazioneGruppiUtenti item in lst)
                {
                    // Unflagged items are simply not reinserted, which removes them through the
                    // deletes above. The item's own CodGruppo is ignored and codGruppo is used
                    // instead. A user listed twice as flagged queues two inserts.
                    if (item.IsAssociato)
                    {
                        Gruppi_AssociazioneUtenti assocGruppi = new Gruppi_AssociazioneUtenti();
                        assocGruppi.CodGruppo = codGruppo;
                        assocGruppi.Utente = item.Utente;                       
                        cmdCol.AddCommand(assocGruppi.GetInsertCommand());                        
                    }
                }

                // All queued commands go to the database in a single ExecuteTransaction call. An
                // empty lst with no stored rows sends an empty batch.
                TnetSql.ExecuteTransaction(cmdCol);
            }
            catch (Exception exc)
            {
                blnRet = false;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "SetAssociazioneGruppi");
            }
            return blnRet;
        }

        /// <summary>
        /// Mirrors SetAssociazioneGruppi from the user side. It deletes every stored row whose
        /// Utente equals utente and then inserts one row per flagged item.
        /// </summary>
        public static bool SetAssociazioneUtenti(List<ClsAssociazioneGruppiUtenti> lst, string utente)
        {
            bool blnRet = true;
            try
            {
                Gruppi_AssociazioneUtenti_Collection AssociazioniGruppiBatch = Gruppi_AssociazioneUtenti.GetAllCollection();
                TnetSqlCommandCollection cmdCol = new TnetSqlCommandCollection();

                if (AssociazioniGruppiBatch != null)
                {
                    foreach (Gruppi_AssociazioneUtenti assocGruppi in AssociazioniGruppiBatch)
                    {
                        if (assocGruppi.Utente == utente)
                        {
                            cmdCol.AddCommand(assocGruppi.GetDeleteCommand());
                        }
                    }
                }
                foreach (ClsAssociazioneGruppiUtenti item in lst)
                {
                    if (item.IsAssociato)
                    {
                        Gruppi_AssociazioneUtenti assocGruppi = new Gruppi_AssociazioneUtenti();
                        // Here the group comes from each item and the user from the parameter, the
                        // reverse of SetAssociazioneGruppi.
                        assocGruppi.CodGruppo = item.CodGruppo;
                        assocGruppi.Utente = utente;
                        cmdCol.AddCommand(assocGruppi.GetInsertCommand());
                    }
                }

                TnetSql.ExecuteTransaction(cmdCol);
            }
            catch (Exception exc)
            {
                blnRet = false;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "SetAssociazioneUtenti");
            }
            return blnRet;
        }

        /// <summary>
        /// Builds the full membership grid for one group. Linked users come first with IsAssociato
        /// true and their note read through ClsUtenti. Every other user from Utenti follows with
        /// IsAssociato false. On success lst is never null. On failure it is null and the result is
        /// false.
        /// </summary>
        public static bool GetAssociazioneGruppi(string codGruppo, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool blnRet = false;
            List<ClsAssociazioneGruppiUtenti> lstRet = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                Gruppi_AssociazioneUtenti_Collection AssociazioniGruppiBatch = new Gruppi_AssociazioneUtenti_Collection();
                Utenti_Collection utenti;

                AssociazioniGruppiBatch = Gruppi_AssociazioneUtenti.GetAllCollection();
                if (AssociazioniGruppiBatch != null)
                {
                    // One ClsUtenti instance is used for every lookup in the loop and disposed
                    // once afterwards.
                    ClsUtenti u = new ClsUtenti();
                    //ciclo la lista..
                    foreach (Gruppi_AssociazioneUtenti item in AssociazioniGruppiBatch)
                    {
                        // A row object is created on each pass but is only added when the group
                        // matches.
                        ClsAssociazioneGruppiUtenti oCls = new ClsAssociazioneGruppiUtenti();
                        if (codGruppo == item.CodGruppo)
                        {
                            // GetUtente writes its result back into u, so Note below reflects the
                            // user of this row.
                            u.GetUtente(item.Utente, out u);
                            //setto i valori

                            oCls.IsAssociato = true;
                            oCls.Utente = item.Utente;
                            oCls.CodGruppo = item.CodGruppo;
                            oCls.NoteUtente = u.Note;
                            lstRet.Add(oCls);
                        }
                    }
                    u.Dispose(true);
                    u = null;
                }

                //ridare quelli che non sono associati
                utenti = Utenti.GetAllCollection();
                if (utenti != null && utenti.Count > 0)
                {
                    foreach (Utenti utente in utenti)
                    {
                        // Users are matched by Login against Utente. For example, if a is already
                        // linked, the users a, b and c yield new rows only for b and c.
                        if (lstRet.Find(c => c.Utente == utente.Login) == null)
                        {
                            ClsAssociazioneGruppiUtenti oCls = new ClsAssociazioneGruppiUtenti();
                            //setto i valori
                            oCls.IsAssociato = false;
                            oCls.Utente = utente.Login;
                            oCls.CodGruppo = codGruppo;
                            // Unlinked rows take the note directly from the Utenti record, because
                            // they have no ClsUtenti lookup.
                            oCls.NoteUtente = utente.note;
                            lstRet.Add(oCls);
                        }
                    }
                }
                blnRet = true;
            }
            catch (Exception exc)
            {
                blnRet = false;
                lstRet = null;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAssociazioneGruppi");
            }
            lst = lstRet;
            return blnRet;
        }

        /// <summary>
        /// Builds the grid for one user: first the groups the user belongs to, then every other
        /// group from Gruppi_Anagrafe marked unlinked. NoteUtente stays empty on all rows.
        /// </summary>
        public static bool GetAssociazioneUtenti(string utente, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool blnRet = false;
            List<ClsAssociazioneGruppiUtenti> lstRet = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                Gruppi_AssociazioneUtenti_Collection AssociazioniGruppiBatch = new Gruppi_AssociazioneUtenti_Collection();

                AssociazioniGruppiBatch = Gruppi_AssociazioneUtenti.GetAllCollection();
                if (AssociazioniGruppiBatch != null)
                {
                    //ciclo la lista..
                    foreach (Gruppi_AssociazioneUtenti item in AssociazioniGruppiBatch)
                    {
                        if (item.Utente == utente)
                        {
                            ClsAssociazioneGruppiUtenti oCls = new ClsAssociazioneGruppiUtenti();
                            //setto i valori
                            oCls.Utente = item.Utente;
                            oCls.CodGruppo = item.CodGruppo;
                            oCls.IsAssociato = true;
                            lstRet.Add(oCls);
                        }
                    }

                    // The group list is read only inside the null check, so a null association
                    // table gives an empty list with a true result.
                    Gruppi_Anagrafe_Collection gruppi = new Gruppi_Anagrafe_Collection();
                    gruppi = Gruppi_Anagrafe.GetAllCollection();
                    foreach (Gruppi_Anagrafe gruppo in gruppi)
                    {
                        // A group already present as linked is skipped. For example, with the user
                        // in G1 and groups G1, G2 and G3, this adds rows only for G2 and G3.
                        if (lstRet.Find(c => c.CodGruppo == gruppo.CodGruppo) == null)
                        {
                            ClsAssociazioneGruppiUtenti oCls = new ClsAssociazioneGruppiUtenti();
                            //setto i valori
                            oCls.Utente = utente;
                            oCls.CodGruppo = gruppo.CodGruppo;
                            oCls.IsAssociato = false;
                            lstRet.Add(oCls);
                        }
                    }
                }
                blnRet = true;
            }
            catch (Exception exc)
            {
                blnRet = false;
                lstRet = null;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAssociazioneUtenti");
            }
            lst = lstRet;
            return blnRet;
        }

        /// <summary>
        /// Returns every stored association whose group differs from codGruppo, such as the
        /// memberships of other groups.
        /// </summary>
        public static bool GetAssociazioneGruppiTranneCorrente(string codGruppo, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool blnRet = false;
            List<ClsAssociazioneGruppiUtenti> lstRet = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                Gruppi_AssociazioneUtenti_Collection AssociazioniGruppiBatch = new Gruppi_AssociazioneUtenti_Collection();

                AssociazioniGruppiBatch = Gruppi_AssociazioneUtenti.GetAllCollection();
                if (AssociazioniGruppiBatch != null)
                {
                    //ciclo la lista..
                    foreach (Gruppi_AssociazioneUtenti item in AssociazioniGruppiBatch)
                    {
                        if (item.CodGruppo != codGruppo)
                        {
                            ClsAssociazioneGruppiUtenti oCls = new ClsAssociazioneGruppiUtenti();
                            //setto i valori
                            oCls.Utente = item.Utente;
                            oCls.CodGruppo = item.CodGruppo;
                            // IsAssociato is left false and NoteUtente empty on these rows, so
                            // callers should read only Utente and CodGruppo.
                            lstRet.Add(oCls);
                        }
                    }
                }
                blnRet = true;
            }
            catch (Exception exc)
            {
                blnRet = false;
                lstRet = null;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAssociazioneGruppiTranneCorrente");
            }
            lst = lstRet;
            return blnRet;
        }

        /// <summary>
        /// Reports whether any row in lst has Utente equal to utente. A null or empty list gives
        /// false.
        /// </summary>
        public bool IsAssociazioneGruppoUtenteEsistente(string utente, List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool isEsistente = false;
            if (lst != null && lst.Count > 0)
            {
                foreach (ClsAssociazioneGruppiUtenti item in lst)
                {
                    // The loop keeps going after a match, but the result stays true once it has
                    // been set.
                    if (item.Utente.Equals(utente))
                    {
                        //il record esiste
                        isEsistente = true;
                    }
                }
            }
            return isEsistente;
        }

        /// <summary>
        /// Returns false straight away when this instance's own _codGruppo is not found through
        /// ClsGruppi.GetByPk. After that, each row's group is looked up in turn.
        /// </summary>
        public bool IsAssociazioneGruppoEsistente(List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool isEsistente = false;
            ClsGruppi clsGruppi = ClsGruppi.GetByPk(this._codGruppo);
            if (clsGruppi != null)
            {
                foreach (ClsAssociazioneGruppiUtenti item in lst)
                {
                    ClsGruppi gruppo = ClsGruppi.GetByPk(item.CodGruppo);
                    if (gruppo != null)
                    {
                        // The value ends up being decided by the last rows of the list. A found
                        // group sets it to true, and a later row whose group is missing sets it
                        // back to false.
                        if (item.CodGruppo.Equals(gruppo.CodGruppo))
                        {
                            //il record esiste
                            isEsistente = true;
                        }
                    }
                    else 
                    {
                        isEsistente = false;
                    }
                }
            }           
            return isEsistente;
        }

        /// <summary>
        /// Deletes the single association keyed by group and user. Any exception from the lookup or
        /// from Delete is logged and the method returns false.
        /// </summary>
        public bool EliminaAssociazioneGruppo(string codicegruppo , string utente)
        {
            bool blnRet = true;
            try
            {              
                Gruppi_AssociazioneUtenti assoc = Gruppi_AssociazioneUtenti.GetByPk(codicegruppo, utente);
               assoc.Delete();
            }
            catch (Exception exc)
            {
                blnRet = false;
                Lanveren.BusinessObject.Utilities.Utility.
                    ClsException.GestException(exc.ToString(),
                Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "EliminaAssociazioneGruppo");
            }
            return blnRet;
        }


    }
}

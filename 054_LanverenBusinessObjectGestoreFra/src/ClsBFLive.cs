/*
 * Decides whether the Windows account running the process may use the BFLive back-office features
 * by matching its SAM account name against the configured users. EseguiAggiornamentoMaster reads
 * the current identity from ClsActiveDirectory, loads every user through ClsUtenti and reports
 * through out parameters. Its return value tells whether the check ran, and isAbilitato carries
 * the answer. A nested serializable list type carries a caller-set pagination total.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBFLive : Cls_Base
    {
        public ClsBFLive(Object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #region GEstione eventi back office
        //---------------------------------------------------------------------------
        public static Boolean EseguiAggiornamentoMaster(out bool isAbilitato, out String err)
        {
            err = null; isAbilitato = false;
            try
            {
                // Only the SAM account name is compared later; the Windows user name filled by
                // GetCurrentUser is not used in the match.
                String WindowsUserName = null;                
                String AccountSAMName = null;
                ClsActiveDirectory.GetCurrentUser( ref WindowsUserName, ref AccountSAMName );
                // With no SAM name the loop is skipped, and the method still returns true with
                // isAbilitato false.
                if(AccountSAMName != null )
                {
                    List<ClsUtenti> list;
                    ClsUtenti.GetUtenti(out list);
                    for (int i = 0; i < list.Count; i++)
                    {
                        // A user matches only when WindowsUser is non-empty, isWinUserToBFLive is
                        // on, and the names agree ignoring case, e.g. "ABC" and "abc"; the first
                        // match stops the scan.
                        if (!String.IsNullOrEmpty(list[i].WindowsUser) && list[i].isWinUserToBFLive && list[i].WindowsUser.ToLower() == AccountSAMName.ToLower())
                        {
                            isAbilitato = true;
                            break;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // On any exception the full exception text goes to err and false is returned, with
                // isAbilitato still false.
                err = ex.ToString();
            }
            return false;
        }
        //---------------------------------------------------------------------------

        #endregion

        #region ClsBFLive_Collection

        [Serializable]
        public class ClsBFLive_Collection : System.Collections.Generic.List<ClsBFLive>
        {
            /// <summary>
            /// This field is public, so callers can set it directly as well as through the
            /// property.
            /// </summary>
            public int _totaleRighePerPaginazione;

            #region Property
            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }
}

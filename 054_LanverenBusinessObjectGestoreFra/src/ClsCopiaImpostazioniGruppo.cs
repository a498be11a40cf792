/*
 * Copies a group's settings by building three command sets: company-specific group rights, group
 * rights and managed file types, each tied to codiceGruppo. All three are queued in one
 * TnetSqlCommandCollection and run with a single TnetSql.ExecuteTransaction call. Failures are
 * logged through ClsException and reported as false.
 */
using System;
using System.Collections.Generic;
using System.Transactions;
using System.Data.SqlTypes;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsCopiaImpostazioniGruppo : Cls_Base
    {
        #region costanti e variabili

        private const string NomeClasse = "ClsCopiaImpostazioniGruppo";

        #endregion

        #region proprietà
        public static object senderStatico;
        #endregion

        #region Metodi

        public ClsCopiaImpostazioniGruppo()
        {

        }

        public ClsCopiaImpostazioniGruppo(Object senderPerGestore)
            : base(senderPerGestore)
        {

        }


        /// <summary>
        /// If building any of the three command sets throws, the exception skips
        /// ExecuteTransaction, so nothing is run. The caller only sees false.
        /// </summary>
        public static bool CopiaImpostazioniGruppo(List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta,
            List<ClsDirittiGruppi> lstDirittiGruppi, List<ClsTipiFileGestiti> lstTipiFileGestiti, string codiceGruppo)
        {
            TnetSqlCommandCollection colCom = new TnetSqlCommandCollection();
            ClsTipiFileGestiti TipiFileGest = new ClsTipiFileGestiti();

            try
            {
                colCom.AddCommandColl(ClsDirittiGruppiDitta.SqlCommandDirittiGruppoDittaDaGruppi(lstDirittiGruppiDitta, codiceGruppo));
                colCom.AddCommandColl(ClsDirittiGruppi.SqlCommandSetDirittiGruppoDaGruppo(lstDirittiGruppi, codiceGruppo));
                colCom.AddCommandColl(TipiFileGest.SqlCommandTipiFileGestitiDaGruppo(lstTipiFileGestiti, codiceGruppo));
                if (colCom != null)
                {
                    TnetSql.ExecuteTransaction(colCom);
                }
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, including the stack trace, is logged under this
                // method's name before returning false.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CopiaImpostazioniGruppo");
                return false;
            }
        }

        #endregion
    }
}

/*
 * Maps tabanaz model records to and from ClsTabanaz objects that carry only codditt and
 * tb_azrags1. GetByPK and GetAllCollection read through the model and pass each record through the
 * private GettabanazGestitiByDB mapper, while ValorizzaRecordTabanazByDB builds the reverse: a
 * model record from the current instance. Errors are logged through ClsException and turned into
 * null results rather than thrown.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsTabanaz : Cls_Base
    {
        #region Variabili Private
        private const string NomeClasse = "ClsTabanaz";
        /// <summary>
        /// The mappers write these backing fields directly, bypassing the CodDitt and Tb_Azrags1
        /// properties; both fields stay null until set.
        /// </summary>
        private string codditt;
        private string tb_azrags1;
        #endregion

        #region Properties

        public string CodDitt
        {
            get
            {
                return codditt;
            }

            set
            {
                codditt = value;
            }
        }

        public string Tb_Azrags1
        {
            get
            {
                return tb_azrags1;
            }

            set
            {
                tb_azrags1 = value;
            }
        }
        #endregion

        #region Costruttori
        public ClsTabanaz()
        {

        }

        public ClsTabanaz(object sender)
            : base(sender)
        {

        }
        #endregion

        /// <summary>
        /// Get by primary Keys.
        /// </summary>
        /// <param name="codice"></param>
        /// <param name="iddb"></param>
        /// <returns>istanzia ClsTabanaz</returns>
        public static ClsTabanaz GetByPK(object codice, string iddb)
        {
            // The caller sees three outcomes: a populated object, null when the key matches no
            // record, and null after a logged exception. Null alone therefore does not tell the
            // last two apart.
            try
            {
                tabanaz tabanazDB = tabanaz.GetByPk(codice, iddb);
                if (! Object.ReferenceEquals(null, tabanazDB))
                {
                    return GettabanazGestitiByDB(tabanazDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }

        /// <summary>
        /// Get all.
        /// </summary>
        /// <param name="idDb"></param>
        /// <returns>la collection di ClsTabanaz</returns>
        public tabanaz_Collection GetAllCollection(string idDb)
        {
            try
            {
                Model.DB.tabanaz_Collection tabanazColl = tabanaz.GetAllCollection(idDb);
                // The result list is created before the null check, so a null model collection
                // yields an empty list rather than null.
                tabanaz_Collection tabanazCollReturn = new tabanaz_Collection();
                if (!Object.ReferenceEquals(null, tabanazColl))
                {
                    foreach (tabanaz tabanazDB in tabanazColl)
                    {
                        // If the mapper fails on a record, it logs the error and returns null, and
                        // that null is added to the list as an entry.
                        tabanazCollReturn.Add(GettabanazGestitiByDB(tabanazDB));
                    }
                }
                return tabanazCollReturn;
            }
            catch
            {
                // Any exception is reported as a connection failure for idDb, and the exception
                // text itself is not logged. The caller receives null, which is distinct from the
                // empty list returned when there are no records.
                ClsException.GestException("Non è stato possibile effettuare la connessione al db: " + idDb, enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Popola la classe dell'oggetto gestito.
        /// </summary>
        /// <param name="tipitabanazDB"></param>
        /// <returns>ritorna la classe popolata.</returns>
        private static ClsTabanaz GettabanazGestitiByDB(tabanaz tipitabanazDB)
        {
            try
            {
                // Only codditt and tb_azrags1 are copied; any other column of the model record is
                // not carried over.
                ClsTabanaz ris = new ClsTabanaz();
                ris.tb_azrags1 = tipitabanazDB.tb_azrags1;
                ris.codditt = tipitabanazDB.codditt;

                return ris;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GettabanazGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Popola un entità con i valori di questa classe
        /// </summary>
        /// <returns>tabanaz</returns>
        private tabanaz ValorizzaRecordTabanazByDB()
        {
            try
            {
                // A new model instance is built on each call, separate from any record read by
                // GetByPK, and it holds only the two mapped fields.
                tabanaz record = new tabanaz();

                // This writes tb_azrags1 into tb_azrags1, so it mirrors the read mapping
                // in GettabanazGestitiByDB.
                record.tb_azrags1 = tb_azrags1;
                record.codditt = codditt;

                return record;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordTabanazByDB");
                return null;
            }
        }
        #region Collection
        /// <summary>
        /// Inner Class di ClsTabanaz e' la collection di ClsTabanaz
        /// </summary>
        [Serializable()]
        public class tabanaz_Collection : List<ClsTabanaz>
        {
            #region Variabili Private
            private int _totaleRighePerPaginazione;
            #endregion

            #region Costruttori
            public tabanaz_Collection() { }

            #endregion

            #region Properties

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
            #endregion
        }
        #endregion
    }
}

/*
 * Maps tabcauc model records (causali with a numeric code) to ClsTabcauc objects that hold the
 * code as a string and a description. There are two read paths. GetByPK and GetAllCollection keep
 * the plain description through GetTabcaucGestitiByDB, while the GetListTabCauc overloads go
 * through GetByDB, which composes "code - description" and can lowercase the code.
 * ValorizzaRecordTabcaucByDB converts back, parsing the string code to a 16-bit integer. Failures
 * are logged through ClsException and returned as null.
 */
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsTabcauc : Cls_Base
    {
        #region Variabili Private
        private const string NomeClasse = "ClsTabcauc";
        private string tb_descauc;
        private string tb_codcauc;

        /// <summary>
        /// A field initializer runs once per instance, so each object keeps the AziendaBusiness
        /// value that was current at its construction and does not follow later changes in
        /// ClsFramework; the property below exposes it read-only.
        /// </summary>
        private string aziendaBusiness = ClsFramework.AziendaBusiness;
        #endregion

        #region Costruttori
        public ClsTabcauc()
        {

        }

        public ClsTabcauc(object sender)
            : base(sender)
        {

        }
        #endregion

        #region Properties

        public string AziendaBusiness
        {
            get
            {
                return aziendaBusiness;
            }
        }

        public string tb_Descauc
        {
            get
            {
                return tb_descauc;
            }

            set
            {
                tb_descauc = value;
            }
        }
        public string tb_Codcauc
        {
            get
            {
                return tb_codcauc;
            }

            set
            {
                tb_codcauc = value;
            }
        }
        #endregion

        /// <summary>
        /// Get by primary Keys.
        /// </summary>
        /// <param name="codice"></param>
        /// <param name="iddb"></param>
        public static ClsTabcauc GetByPK(object codice, string iddb)
        {
            // Null is returned both when no record matches and after a logged exception.
            try
            {
                tabcauc TabcaucDB = tabcauc.GetByPk(codice, iddb);
                if (!Object.ReferenceEquals(null, TabcaucDB))
                {
                    return GetTabcaucGestitiByDB(TabcaucDB);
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
        public tabcauc_Collection GetAllCollection(string idDb)
        {
            try
            {
                Model.DB.tabcauc_Collection tabcaucColl = tabcauc.GetAllCollection(idDb);
                tabcauc_Collection tabcaucCollReturn = new tabcauc_Collection();
                // The model collection is iterated without a null check, so a null result throws
                // here and the catch returns null instead of an empty list; GetListTabCauc checks
                // for null first.
                foreach (tabcauc TabcaucDB in tabcaucColl)
                {
                    tabcaucCollReturn.Add(GetTabcaucGestitiByDB(TabcaucDB));
                }
                return tabcaucCollReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Popola la classe dell'oggetto gestito.
        /// </summary>
        /// <param name="TabcaucDB"></param>
        private static ClsTabcauc GetTabcaucGestitiByDB(tabcauc TabcaucDB)
        {
            try
            {
                ClsTabcauc ris = new ClsTabcauc();
                // The code is stored as text, and the description is kept unchanged, unlike in
                // GetByDB.
                ris.tb_Codcauc = TabcaucDB.tb_codcauc.ToString();
                ris.tb_Descauc = TabcaucDB.tb_descauc;
                return ris;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTabcaucGestitiByDB");
                return null;
            }
        }

        /// <summary>
        /// Popola un entità con i valori di questa classe
        /// </summary>
        private tabcauc ValorizzaRecordTabcaucByDB()
        {
            try
            {
                tabcauc record = new tabcauc();
                // Convert.ToInt16 parses the text back: a null code becomes 0 and "7" becomes 7,
                // while a non-numeric value, or one beyond the Int16 range such as "40000",
                // throws, and the catch turns that into a logged null.
                record.tb_codcauc = Convert.ToInt16(tb_Codcauc);
                record.tb_descauc = tb_descauc;
                return record;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordTabcaucByDB");
                return null;
            }
        }

        /// <summary>
        /// Ritorna la lista delle causali dell'azienda business corrente
        /// </summary>
        public static tabcauc_Collection GetListTabCauc()
        {
            // ClsFramework.AziendaBusiness is read at each call here, not taken from any
            // instance's field.
            return GetListTabCauc(ClsFramework.AziendaBusiness, false);
        }

        /// <summary>
        /// Ritorna la lista delle causali dell'azienda business indicata
        /// </summary>
        public static tabcauc_Collection GetListTabCauc(string AziendaBusiness)
        {
            return GetListTabCauc(AziendaBusiness, false);
        }

        /// <summary>
        /// Ritorna la lista delle causali, con il codice eventualmente in minuscolo
        /// </summary>
        public static tabcauc_Collection GetListTabCauc(string AziendaBusiness, bool bTolower)
        {
            try
            {
                // The business company string is passed to the model as the database id, the
                // parameter that the other lookups call iddb.
                Model.DB.tabcauc_Collection tabcaucColl = tabcauc.GetAllCollection(AziendaBusiness);
                tabcauc_Collection tabcaucCollReturn = new tabcauc_Collection();
                if (!Object.ReferenceEquals(null, tabcaucColl))
                {
                    foreach (tabcauc TabcaucDB in tabcaucColl)
                    {
                        tabcaucCollReturn.Add(GetByDB(TabcaucDB, bTolower));
                    }
                }
                return tabcaucCollReturn;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListTabCauc");
                return null;
            }
        }

        private static ClsTabcauc GetByDB(tabcauc tabC)
        {
            return GetByDB(tabC, false);
        }

        /// <summary>
        /// Popola la classe con codice e descrizione composta "codice - descrizione"
        /// </summary>
        private static ClsTabcauc GetByDB(tabcauc tabC, bool bTolower)
        {
            try
            {
                ClsTabcauc ris = new ClsTabcauc();
                ris.tb_codcauc = tabC.tb_codcauc.ToString();
                // The description is composed from the code, so code 12 with description ABC
                // becomes "12 - ABC", while tb_codcauc keeps the bare code.
                ris.tb_descauc = tabC.tb_codcauc.ToString() + " - " + tabC.tb_descauc;
                if (bTolower)
                {
                    // Only the code is lowercased, and only after the description has been
                    // composed, so the description keeps the original text of the code.
                    ris.tb_codcauc = ris.tb_codcauc.ToLower();
                }
                return ris;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDB");
                return null;
            }
        }
        #region Collection
        /// <summary>
        /// Inner Class di ClsTabcauc e' la collection di ClsTabcauc
        /// </summary>
        [Serializable()]
        public class tabcauc_Collection : List<ClsTabcauc>
        {
            #region Variabili Private
            private int _totaleRighePerPaginazione;
            #endregion

            #region Costruttori
            public tabcauc_Collection() { }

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

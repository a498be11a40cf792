/*
 * Converts between Lanveren.Model.DB.BUS_Utenti records and an object that holds two user-name
 * strings, UtenteBed and UtenteBusiness. The lookups and GetAllCollection fetch records from the
 * DB layer and convert each one through GetBUS_UtenteGestitiByDB. Insert, Update and Delete build
 * a record with ValorizzaRecordBUS_UtenteByDB and call the matching method on it. Each data method
 * catches its own exceptions, reports them through ClsException.GestException and returns null,
 * false or 0. Only Update runs ValidaDati before writing.
 */
using System;
using System.Collections.Generic;

using Lanveren.BusinessObject.Utilities.Utility;




namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBusUtenti : Cls_Base
    {

        /// <summary>
        /// NomeClasse --> Riportare il nome della classe
        /// ATTENZIONE --> se si utilizza un framework esistente il nome della classe DEVE essere uguale
        /// </summary>
        private const string NomeClasse = "ClsBusUtenti";


        #region Campi/Proprietà




        /// <summary>
        /// The conversion methods copy both keys in both directions, and ValidaDati passes only
        /// when both are non-empty.
        /// </summary>
        private string utenteBed;

        public string UtenteBed
        {
            get { return utenteBed; }
            set { utenteBed = value; }
        }

        private string utenteBusiness;
        public string UtenteBusiness
        {
            get { return utenteBusiness; }
            set { utenteBusiness = value; }
        }



        #endregion


        #region Costruttori

        public ClsBusUtenti() { }
        public ClsBusUtenti(object sender) : base(sender) {}


        #endregion




        #region metodi Get




        /// <summary>
        /// Searches by the business-side user through the DB layer's GetByUtenteGestionale. It
        /// returns null both when no record matches and when the lookup throws.
        /// </summary>
        public static ClsBusUtenti GetByUtenteBusiness(object par_UtenteBusiness)
        {
            try
            {
                Lanveren.Model.DB.BUS_Utenti busUtente = Lanveren.Model.DB.BUS_Utenti.GetByUtenteGestionale(par_UtenteBusiness);
                if (busUtente != null)
                {
                    return GetBUS_UtenteGestitiByDB(busUtente);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByUtenteBusiness");
                return null;
            }


        }


        /// <summary>
        /// Same pattern as GetByUtenteBusiness, keyed on UtenteBed.
        /// </summary>
        public static ClsBusUtenti GetByUtenteBed(object par_UtenteBed)
        {
            try
            {
                Lanveren.Model.DB.BUS_Utenti busUtente = Lanveren.Model.DB.BUS_Utenti.GetByUtenteBed(par_UtenteBed);
                if (busUtente != null)
                {
                    return GetBUS_UtenteGestitiByDB(busUtente);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByUtenteBed");
                return null;
            }


        }


        #endregion






        #region Validazione

        /// <summary>
        /// Checks utenteBed first, then utenteBusiness, and reports only the first one that is null
        /// or empty. The single | evaluates both sides, which does no harm because null ==
        /// string.Empty is just false.
        /// </summary>
        public bool ValidaDati()
        {
            try
            {

                if (utenteBed == null | utenteBed == string.Empty)
                {
                    ClsException.GestException("Il nome utente non può essere nullo.", enumErrorType.ERRORE, "ValidaDati");
                    return false;
                }



                if (utenteBusiness == null | utenteBusiness == string.Empty)
                {
                    ClsException.GestException("il nome utente  business può essere nullo.", enumErrorType.ERRORE, "ValidaDati");
                    return false;
                }



                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        #endregion



        #region Metodi di trasformazione

        /// <summary>
        /// Sets the private fields directly, which the object initializer allows because it runs
        /// inside the class. A null argument throws, the catch reports it, and the method returns
        /// null.
        /// </summary>
        private static ClsBusUtenti GetBUS_UtenteGestitiByDB(Lanveren.Model.DB.BUS_Utenti tipiBUS_UtenteDB)
        {
            try
            {
                return
              new ClsBusUtenti
              {
                  utenteBed = tipiBUS_UtenteDB.UtenteBed,
                  utenteBusiness = tipiBUS_UtenteDB.UtenteBusiness,


              };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBUS_UtenteGestitiByDB");
                return null;
            }
        }


        #endregion






        /// <summary>
        /// An instance method that reads no instance state. Elements are appended in the order the
        /// DB collection yields them. A record that fails to convert is added as a null element.
        /// </summary>
        public BUS_Utenti_Collection GetAllCollection()
        {
            try
            {
                ClsBusUtenti.BUS_Utenti_Collection collectionBUS_Utenti = new ClsBusUtenti.BUS_Utenti_Collection();
                Lanveren.Model.DB.BUS_Utenti_Collection itemsTipiBUS_UtentiDB = Lanveren.Model.DB.BUS_Utenti.GetAllCollection();
                foreach (Lanveren.Model.DB.BUS_Utenti itemTipiBUS_UtentiDB in itemsTipiBUS_UtentiDB)
                {
                    collectionBUS_Utenti.Add(GetBUS_UtenteGestitiByDB(itemTipiBUS_UtentiDB));
                }
                return collectionBUS_Utenti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }

        }





        #region Metodi di CRUD

        /// <summary>
        /// Writes the two keys without calling ValidaDati. It returns the DB layer's value, or 0
        /// after a reported exception.
        /// </summary>
        public int Insert()
        {
            try
            {
                return ValorizzaRecordBUS_UtenteByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }


        }

        /// <summary>
        /// Nothing is written unless ValidaDati passes. A failed check and an exception both return
        /// 0.
        /// </summary>
        public int Update()
        {
            try
            {
                Lanveren.Model.DB.BUS_Utenti busUtente = ValorizzaRecordBUS_UtenteByDB();
                if (ValidaDati())
                    return busUtente.Update();
                else
                    return 0;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }


        }

        /// <summary>
        /// Deletes by the two keys currently set, without validation.
        /// </summary>
        public int Delete()
        {
            try
            {
                return ValorizzaRecordBUS_UtenteByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }


        }




        /// <summary>
        /// Reads utenteBed through the field and UtenteBusiness through the property; both give the
        /// stored value.
        /// </summary>
        private Lanveren.Model.DB.BUS_Utenti ValorizzaRecordBUS_UtenteByDB()
        {
            try
            {
                return
              new Lanveren.Model.DB.BUS_Utenti
              {
                  UtenteBed = utenteBed,
                  UtenteBusiness = UtenteBusiness,

              };

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordBUS_UtenteByDB");
                return null;
            }
        }



        #endregion




        #region Collection

        /// <summary>
        /// A List of ClsBusUtenti with a page-count property that starts at 0 and is not set by any
        /// method here.
        /// </summary>
        [System.SerializableAttribute()]
        public class BUS_Utenti_Collection : List<ClsBusUtenti>
        {
            #region campi
            private int _totaleRighePerPaginazione = 0;

            #endregion campi

            #region proprietà
            public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
            #endregion proprietà
        }
        #endregion



    }




}

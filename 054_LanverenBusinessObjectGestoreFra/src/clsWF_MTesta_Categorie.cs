/*
 * Represents one row of the WF_Mod_Testa_Categorie table as a bindable object with two integer
 * codes and a required flag. The GetByPk overloads and GetCollectionByWmp_CodiceWmt load rows
 * through the data layer. They convert them with GetDB, where only an exact "S" counts as true and
 * null codes become 0. Insert, Update and Delete build a new record from the current properties
 * with ValorizzaRecordByDB and call the matching data-layer method. All three of their checks
 * return true, so the only -1 results come from caught exceptions.
 * clsWF_MTesta_Categorie_Collection is the list type returned by GetCollectionByWmp_CodiceWmt.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class clsWF_MTesta_Categorie : Cls_Base, INotifyPropertyChanged
    {
        public static Object senderStatico;
        private const string NomeClasse = "clsWF_MTesta_Categorie";

        int _codiceWmt;
        int _CodiceTp;
        bool _flgObblig;

        /// <summary>
        /// Leaves every field at its type default: both codes 0 and the flag false. Because
        /// testPreSalva always passes, an unset object can still be inserted with those zeros.
        /// </summary>
        public clsWF_MTesta_Categorie()
        {

        }

        #region Proprietà caricate dal DB
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises the event only when a handler is attached. The setters below call it only when
        /// the value actually changes.
        /// </summary>
        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }

        }
        public int CodiceWmt
        {
            get
            {
                return _codiceWmt;
            }
            set
            {
                if (value != this.CodiceWmt)
                {
                    _codiceWmt = value;
                    OnPropertyChanged("CodiceWmt");
                }
            }
        }
        public int CodiceTp
        {
            get
            {
                return _CodiceTp;
            }
            set
            {
                if (value != this.CodiceTp)
                {
                    _CodiceTp = value;
                    OnPropertyChanged("CodiceTp");
                }
            }
        }
        public bool flgObblig
        {
            get
            {
                return _flgObblig;
            }
            set
            {
                if (value != this.flgObblig)
                {
                    _flgObblig = value;
                    OnPropertyChanged("flgObblig");
                }
            }
        }

        #endregion

        #region metodi statici

        /// <summary>
        /// Passes the single key to the data layer and maps every row returned into a plain list.
        /// The result is null if the data layer returns null or anything throws.
        /// </summary>
        public static List<clsWF_MTesta_Categorie> GetByPk(object Codice)
        {
            try
            {

                WF_Mod_Testa_Categorie_Collection results = WF_Mod_Testa_Categorie.GetByPk(Codice);
                if (results != null)
                {
                    return GetDB(results);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        /// <summary>
        /// The two-key overload returns one object or null. This GetDB is the public single-row
        /// version.
        /// </summary>
        public static clsWF_MTesta_Categorie GetByPk(object Codice, object idTestata)
        {
            try
            {

                WF_Mod_Testa_Categorie results = WF_Mod_Testa_Categorie.GetByPk(Codice, idTestata);
                if (results != null)
                {
                    return GetDB(results);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }
        #region 14.04.2011 conversione DB -> oggetto
        /// <summary>
        /// Only the exact string "S" gives true. Any other value, including "s" or null, gives
        /// false. Null codes become 0.
        /// </summary>
        public static clsWF_MTesta_Categorie GetDB(WF_Mod_Testa_Categorie db)
        {
            try
            {
                clsWF_MTesta_Categorie result;
                result = new clsWF_MTesta_Categorie()
                {
                    CodiceWmt = db.wmp_CodiceWmt ?? 0,
                    CodiceTp = db.wmp_CodiceTp ?? 0,
                    flgObblig = db.wmp_flgObblig == "S" ? true : false,

                };

                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
        #endregion
        /// <summary>
        /// This private overload repeats the single-row mapping inline for each item. An exception
        /// on any item drops the whole list and returns null.
        /// </summary>
        private static List<clsWF_MTesta_Categorie> GetDB(WF_Mod_Testa_Categorie_Collection db)
        {
            try
            {
                List<clsWF_MTesta_Categorie> results = new List<clsWF_MTesta_Categorie>();
                foreach (WF_Mod_Testa_Categorie item in db)
                {
                    clsWF_MTesta_Categorie result = new clsWF_MTesta_Categorie();
                    result.CodiceWmt = item.wmp_CodiceWmt ?? 0;
                    result.CodiceTp = item.wmp_CodiceTp ?? 0;
                    result.flgObblig = item.wmp_flgObblig == "S" ? true : false;
                    results.Add(result);
                }

                return results;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }

        }

        #endregion
        #region Metodi dinamici
        /// <summary>
        /// testPreSalva always returns true, so the record's Insert result is returned unless an
        /// exception is caught.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                if (!this.testPreSalva())
                    return -1;
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return -1;
            }
        }
        public Int32 Update()
        {
            try
            {
                if (!Valida())
                    return -1;

                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return -1;
            }
        }
        /// <summary>
        /// Unlike clsWF_MTesta, this deletes through the record itself, so the data layer's result
        /// is returned.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                if (ValidaCancellazione())
                {
                    return this.ValorizzaRecordByDB().Delete();
                }
                return -1;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }
        /// <summary>
        /// Writes true as "S" and false as "N", so a flag that was read as null goes back as "N".
        /// </summary>
        public WF_Mod_Testa_Categorie ValorizzaRecordByDB()
        {
            try
            {
                WF_Mod_Testa_Categorie result;
                result = new WF_Mod_Testa_Categorie()
                {
                    wmp_CodiceWmt = this.CodiceWmt,
                    wmp_CodiceTp = this.CodiceTp,
                    wmp_flgObblig = this.flgObblig == true ? "S" : "N",
                };
                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        /// <summary>
        /// Always returns true. No field is checked before an insert.
        /// </summary>
        public bool testPreSalva()
        {
            return true;
        }
        public bool Valida()
        {
            return true;
        }
        public bool ValidaCancellazione()
        {
            return true;
        }
        #endregion

        /// <summary>
        /// Makes the same data-layer call as GetByPk(object) and returns the same rows. The
        /// differences are that it returns the typed collection and gives an empty collection
        /// instead of null when the data layer returns null.
        /// </summary>
        public static clsWF_MTesta_Categorie_Collection GetCollectionByWmp_CodiceWmt(int wmp_CodiceWmt)
        {
            try
            {
                // The cast to object selects the single-key overload of the data layer's GetByPk.
                // The result collection is created before the null check so it can be returned
                // empty.
                WF_Mod_Testa_Categorie_Collection TestaCorpi = WF_Mod_Testa_Categorie.GetByPk((object)wmp_CodiceWmt); clsWF_MTesta_Categorie_Collection risultato = new clsWF_MTesta_Categorie_Collection();
                if (TestaCorpi != null)
                {
                    foreach (WF_Mod_Testa_Categorie TestaProcedimento in TestaCorpi)
                    {
                        // Uses the public single-row GetDB. A row that fails conversion is added
                        // as a null entry rather than ending the loop.
                        risultato.Add(GetDB(TestaProcedimento));
                    }
                }
                return risultato;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetCollectionByWmp_CodiceWmt");
                return null;
            }
        }
    }
    /// <summary>
    /// A plain list of clsWF_MTesta_Categorie with one extra number, kept separately from Count.
    /// </summary>
    [Serializable]
    public class clsWF_MTesta_Categorie_Collection : List<clsWF_MTesta_Categorie>
    {
        private int _totaleRighePerPaginazione;

        public clsWF_MTesta_Categorie_Collection()
        {
        }

        /// <summary>
        /// A plain stored value with no change notification. Nothing here ties it to the number of
        /// items in the list.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}

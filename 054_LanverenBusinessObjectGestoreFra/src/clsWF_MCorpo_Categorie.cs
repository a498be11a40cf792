/*
 * Wraps one row of the WF_Mod_Corpo_Categorie table as a bindable object with a required flag and
 * two integer codes. The static GetByPk overloads load rows through the data layer, and the two
 * GetDB methods turn each row into an object. Going the other way, Insert, Update and Delete each
 * build a fresh record from the current properties with ValorizzaRecordByDB and call the matching
 * method on it. Any exception is reported through ClsException.GestException instead of being
 * thrown. After that the method returns null for reads or -1 for writes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class clsWF_MCorpo_Categorie : Cls_Base, INotifyPropertyChanged, ICloneable
    {
        public static Object senderStatico;

        private const string NomeClasse = "clsWF_MCorpo_Categorie";

        bool _flgObblig;
        Int32 _codiceTp;

        /// <summary>
        /// Sets every backing field to its default, so a new object has codiceTp 0 and testPreSalva
        /// rejects it until a code is assigned.
        /// </summary>
        public clsWF_MCorpo_Categorie()
        {
            _flgObblig = false;
            _codiceWmc = 0;
            _codiceTp = 0;
        }

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises the event only when a handler is attached. Setters call it after storing the new
        /// value, so handlers that read the property see the updated value.
        /// </summary>
        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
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
                // Comparing with the current value means an assignment that changes nothing raises
                // no event; setting false on a new object, for example, is silent.
                if (value != this.flgObblig)
                {
                    this._flgObblig = value;
                    OnPropertyChanged("flgObblig");
                }
            }
        }

        public Int32 codiceTp
        {
            get { return _codiceTp; }
            set
            {
                if (value != this.codiceTp)
                {
                    this._codiceTp = value;
                    OnPropertyChanged("codiceTp");
                }
            }
        }

        Int32 _codiceWmc;

        public Int32 codiceWmc
        {
            get { return _codiceWmc; }
            set
            {
                if (value != this.codiceWmc)
                {
                    this._codiceWmc = value;
                    OnPropertyChanged("codiceWmc");
                }
            }
        }

        #region Metodi Static
        /// <summary>
        /// Returns every row the data layer gives for this single key. The result is null when the
        /// data layer returns null or anything throws, and an empty list when the collection is
        /// empty.
        /// </summary>
        public static List<clsWF_MCorpo_Categorie> GetByPk(Int32 Codice)
        {
            try
            {
                WF_Mod_Corpo_Categorie_Collection results = WF_Mod_Corpo_Categorie.GetByPk((object)Codice);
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
        /// The two-key overload returns at most one object, or null when no row comes back or the
        /// lookup throws.
        /// </summary>
        public static  clsWF_MCorpo_Categorie GetByPk(object Codice, object idCorpo)
        {
            try
            {
                WF_Mod_Corpo_Categorie results = WF_Mod_Corpo_Categorie.GetByPk(Codice, idCorpo);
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
        /// Only the exact string "S" gives true; "s", "N" or null all give false. Null codes become
        /// 0, so a stored 0 and a missing value look the same. The initializer runs the setters,
        /// but nothing can be subscribed yet.
        /// </summary>
        private static clsWF_MCorpo_Categorie GetDB(WF_Mod_Corpo_Categorie db)
        {
            try
            {
                clsWF_MCorpo_Categorie result;
                result = new clsWF_MCorpo_Categorie()
                {
                    flgObblig = db.wmg_flgObblig == "S" ? true : false,
                    codiceTp = db.wmg_codiceTp ?? 0,
                    codiceWmc = db.wmg_codiceWmc ?? 0,
                };
                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
        /// <summary>
        /// Repeats the single-row mapping for each item. If any item throws, the partial list is
        /// dropped and null is returned.
        /// </summary>
        private static List<clsWF_MCorpo_Categorie> GetDB(WF_Mod_Corpo_Categorie_Collection db)
        {
            try
            {
                List<clsWF_MCorpo_Categorie> results = new List<clsWF_MCorpo_Categorie>();
                foreach (WF_Mod_Corpo_Categorie item in db)
                {
                    clsWF_MCorpo_Categorie result = new clsWF_MCorpo_Categorie();
					result.flgObblig = item.wmg_flgObblig == "S" ? true : false;
					result.codiceTp = item.wmg_codiceTp ?? 0;
					result.codiceWmc = item.wmg_codiceWmc ?? 0;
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

        #region Metodi Dinamici

        /// <summary>
        /// Returns -1 both when testPreSalva fails and when an exception is caught. Otherwise it
        /// passes through whatever the record's Insert returns.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                if (!this.testPreSalva())
                    return -1;
                // The record is rebuilt from the current property values on every call, so changes
                // made after loading are what gets written.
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
                // Valida always returns true, so Update returns -1 only when an exception is
                // caught.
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
        
        public Int32 Delete()
        {
            try
            {
                // ValidaCancellazione always returns true, so the delete goes straight to the data
                // layer.
                if (!this.ValidaCancellazione())
                    return -1;

                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// Reverse of GetDB: true is written as "S" and false as "N". A row read with a null flag
        /// therefore goes back as "N", and a null code goes back as 0.
        /// </summary>
        public WF_Mod_Corpo_Categorie ValorizzaRecordByDB()
        {
            try
            {
                WF_Mod_Corpo_Categorie result;
                result = new WF_Mod_Corpo_Categorie()
                {
                    wmg_flgObblig = (this.flgObblig == true ? "S" : "N"),
                    wmg_codiceTp = this.codiceTp,
                    wmg_codiceWmc = codiceWmc,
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
        /// The only check made before an insert is that codiceTp is non-zero. A zero codiceWmc
        /// still passes.
        /// </summary>
        public bool testPreSalva()
        {
            if (this.codiceTp == 0)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Codice categoria non impostato!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "testPreSalva");
                return false;
            }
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
        /// MemberwiseClone makes a shallow copy that includes the PropertyChanged delegate.
        /// Handlers attached to the original are therefore also notified by the clone, with the
        /// clone as sender.
        /// </summary>
        public object Clone()
        {
            return (clsWF_MCorpo_Categorie)this.MemberwiseClone();
        }
    }
}

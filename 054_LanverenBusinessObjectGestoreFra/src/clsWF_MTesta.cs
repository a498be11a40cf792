/*
 * Represents one row of the WF_Mod_Testa table, with a code, a description and three flags, as an
 * object that raises change notifications. GetByPk and the GetAllCollection methods read rows
 * through the data layer and convert each one with GetDB. In GetDB the flag strings are compared
 * with "S" without regard to case. Writes go through ValorizzaRecordByDB, which turns the flags
 * back into "S" or "N" before Insert or Update calls the data layer. clsWF_MTesta_Collection is
 * the list type the bulk readers return. It also carries a paging total alongside the items.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// classe che gestisce i singoli WF_Mod_Testa
    /// </summary>
    public class clsWF_MTesta : Cls_Base, INotifyPropertyChanged
    {
        public static Object senderStatico;

        private const string NomeClasse = "clsWF_MTesta";

        int _codice;
        string _Descrizione;
        bool _flgBloccoFascCat;
        bool _flgBloccoDoc;

        bool _flgAbiliAttPer;
        
        /// <summary>
        /// Starts Descrizione as an empty string rather than null, so that testPreSalva's Length
        /// check can run on a new object and reject it.
        /// </summary>
        public clsWF_MTesta()
        {

            _codice = 0;
            _Descrizione = "";
            _flgAbiliAttPer = false;
            _flgBloccoDoc = false;
            _flgBloccoFascCat = false;
        }


        #region Proprietà caricate dal DB
        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }

        }
        
        public int Codice
        {
            get
            {
                return _codice;
            }
            set
            {
                // Equal values are ignored, so reassigning the same code raises no event.
                if (value !=  this.Codice)
                {
                    _codice = value;
                    OnPropertyChanged("codice");
                }
            }
        }


        public string Descrizione
        {
            get
            {
                return _Descrizione;

            }

            set
            {

                // This is a string comparison by value, so assigning an equal string raises no
                // event even when it is a different instance.
                if (value != Descrizione)
                {
                    _Descrizione = value;
                    OnPropertyChanged("Descrizione");
                }
            }
        }

        public bool flgBloccoFascCat
        {
            get
            {
                return _flgBloccoFascCat;
            }
            set
            {
                if (value != this.flgBloccoFascCat)
                {
                    _flgBloccoFascCat = value;
                    OnPropertyChanged("flgBloccoFascCat");
                }
            }
        }


        public bool flgBloccoDoc
        {
            get
            {
                return _flgBloccoDoc;
            }
            set
            {
                if (value != this.flgBloccoDoc)
                {
                    _flgBloccoDoc = value;
                    OnPropertyChanged("flgBloccoDoc");
                }
            }
        }

        public bool flgAbiliAttPer
        {
            get { return _flgAbiliAttPer; }
            set
            {
                if (value != this.flgAbiliAttPer)
                {
                    this._flgAbiliAttPer = value;
                    OnPropertyChanged("flgAbiliAttPer");
                }
            }
        }
        #endregion
       

        #region metodi statici
        /// <summary>
        /// Returns a single object, or null both when no row exists and when the lookup or
        /// conversion throws.
        /// </summary>
        public static clsWF_MTesta GetByPk(object Codice)
        {
            try
            {

                WF_Mod_Testa results = WF_Mod_Testa.GetByPk(Codice);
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
        /// Each flag string is upper-cased before the comparison, so "s" and "S" both give true. A
        /// null flag string makes ToUpper throw, and the catch then logs the error and returns
        /// null. Descrizione is copied unchanged and can therefore be null. A null code becomes 0.
        /// </summary>
        public static clsWF_MTesta GetDB(WF_Mod_Testa db)
        {
            try
            {
                clsWF_MTesta result;
                result = new clsWF_MTesta()
                {
                    Codice = db.wmt_Codice??0,
                    flgAbiliAttPer = db.wmt_flgAbiliAttPers.ToUpper() == "S",
                    flgBloccoDoc = db.wmt_flgBloccoDoc.ToUpper() == "S",
                    flgBloccoFascCat = db.wmt_flgBloccoFascCat.ToUpper() == "S",
                    Descrizione = db.wmt_Descrizione
                    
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

        #endregion

        #region Metodi dinamici
        /// <summary>
        /// The only pre-insert rule is a non-empty Descrizione, enforced by testPreSalva. Any other
        /// failure shows up as a caught exception and -1.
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
                // Valida always returns true, so only an exception makes Update return -1.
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
                // The record built here is not passed on. The method's result is DeleteCascate's
                // return value whenever ValidaCancellazione succeeds, which it always does.
                if (ValidaCancellazione())
                {
                    this.ValorizzaRecordByDB();
                    return DeleteCascate();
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
        /// Returns 1 without calling the data layer. The -1 branch is reached only if the try block
        /// throws.
        /// </summary>
        public int DeleteCascate()
        {
            try
            {
                return 1;
            }
            catch
            { return -1; }
        }

        /// <summary>
        /// Maps the properties back to columns, writing true as "S" and false as "N". A row read
        /// with a lower-case "s" is therefore written back as "S".
        /// </summary>
        public WF_Mod_Testa ValorizzaRecordByDB()
        {
            try
            {
                WF_Mod_Testa result;
                result = new WF_Mod_Testa()
                {
                    wmt_Codice = this.Codice,
                    wmt_Descrizione = this.Descrizione,
                    wmt_flgAbiliAttPers = this.flgAbiliAttPer == true ? "S" : "N",
                    wmt_flgBloccoDoc = this.flgBloccoDoc == true ? "S" : "N",
                    wmt_flgBloccoFascCat = this.flgBloccoFascCat == true ? "S" : "N"

                };

                return result;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
        public bool testPreSalva()
        {
            // Reads the field directly. A null Descrizione, which GetDB can produce, throws here,
            // and Insert catches that, logs it as an error and returns -1.
            if (_Descrizione.Length == 0)
            {
                // Reported with the ATTENZIONE type rather than ERRORE, unlike the exception
                // paths.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Nessuna descrizione inserita!", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ATTENZIONE, "testPreSalva");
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

        #region metodi statici
        /// <summary>
        /// Ritorna tutti i modelli WF contenuti nella tabella WF_Mod_Testa
        /// </summary>
        /// <returns></returns>
        public static clsWF_MTesta_Collection GetAllCollection()
        {
            // A null collection from the data layer yields an empty collection, never null. Null
            // is returned only if something throws. A row whose conversion fails in GetDB is added
            // as a null entry.
            try
            {
                WF_Mod_Testa_Collection col;
                clsWF_MTesta_Collection results = new clsWF_MTesta_Collection();

                col = WF_Mod_Testa.GetAllCollection();

                if (col != null)
                {
                    foreach (WF_Mod_Testa custom in col)
                        results.Add(GetDB(custom));
                }

                return results;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Ritorna tutti i modelli WF contenuti nella tabella WF_Mod_Testa, più un elemento vuoto
        /// </summary>
        /// <returns></returns>
        public static clsWF_MTesta_Collection GetAllCollectionWithBullValue()
        {
            // Reads the rows with GetAllCollection_Ord_Pers, passing the column name
            // wmt_Descrizione. The extra element is appended after them, so it is always the last
            // item.
            try
            {
                WF_Mod_Testa_Collection col;
                clsWF_MTesta_Collection results = new clsWF_MTesta_Collection();

                col = WF_Mod_Testa.GetAllCollection_Ord_Pers("wmt_Descrizione");

                if (col != null)
                {
                    foreach (WF_Mod_Testa custom in col)
                        results.Add(GetDB(custom));
                }

                // The record is built with its default values. A null flag string would make GetDB
                // log and return null, and that null would then be the element added.
                WF_Mod_Testa wfModel = new WF_Mod_Testa();
                results.Add(GetDB(wfModel));

                return results;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollectionWithBullValue");
                return null;
            }
        }

        /// <summary>
        /// Ritorna tutti i modelli WF contenuti nella tabella WF_Mod_Testa
        /// </summary>
        /// <returns></returns>
        public static clsWF_MTesta_Collection GetAllCollectionAttive()
        {
            // Makes the same data-layer call as GetAllCollectionWithBullValue and returns the same
            // rows, without the trailing element.
            try
            {
                WF_Mod_Testa_Collection col;
                clsWF_MTesta_Collection results = new clsWF_MTesta_Collection();

                col = WF_Mod_Testa.GetAllCollection_Ord_Pers("wmt_Descrizione");

                if (col != null)
                {
                    foreach (WF_Mod_Testa custom in col)
                        results.Add(GetDB(custom));
                }
                return results;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetAllCollectionAttive");
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// A plain list of clsWF_MTesta with one extra number. That number is kept apart from Count.
    /// </summary>
    [Serializable]
    public class clsWF_MTesta_Collection : List<clsWF_MTesta>
    {
        private int _totaleRighePerPaginazione;

        public clsWF_MTesta_Collection()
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

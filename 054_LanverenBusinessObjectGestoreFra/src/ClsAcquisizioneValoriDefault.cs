/*
 * Wraps the record type Lanveren.Model.DB.Acquisizione_ValoriDefault as a business object keyed by
 * a profile code and a user. GetByPK loads a record, and GetGestioneByDB copies its twelve values
 * into a new instance marked as not new. ValorizzaRecordByDB copies the same values back into a
 * new database record for Insert, Update and Delete. IsNew is true after either constructor and
 * false after a load, and it decides whether Update inserts or updates. Every public method
 * catches its own exceptions, reports them through ClsException.GestException and returns null or
 * 0 instead of throwing.
 */
using System;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{   
    #region ClsAcquisizioneValoriDefault
    /// <summary>
    /// The value properties and IsNew used throughout are not declared in this class, so they come
    /// from ClsAcquisizioneValori or one of its ancestors.
    /// </summary>
    public class ClsAcquisizioneValoriDefault: ClsAcquisizioneValori
    {
        #region Variabili Private
        private const string NomeClasse = "ClsAcquisizioneValoriDefault";
        #endregion
        #region Costruttore
        /// <summary>
        /// A newly built object counts as not yet stored, so a later Update call goes to Insert.
        /// </summary>
        public ClsAcquisizioneValoriDefault()
        {
            IsNew = true;
        }

        /// <summary>
        /// Works like the parameterless constructor but passes senderPerGestore on to the base
        /// constructor. IsNew is still set to true.
        /// </summary>
        public ClsAcquisizioneValoriDefault(object senderPerGestore):base(senderPerGestore)
        {
            IsNew = true;
        }
        #endregion
         #region Public Method

        /// <summary>
        /// Returns a new instance built from the stored record, or null when no record matches the
        /// two key values or the lookup throws. The instance this is called on is left unchanged,
        /// so callers must use the return value.
        /// </summary>
        public ClsAcquisizioneValoriDefault GetByPK(Object parcodiceProfilo, Object utente)
        {
            Lanveren.Model.DB.Acquisizione_ValoriDefault tipiDB;
            try
            {
                 tipiDB = Lanveren.Model.DB.Acquisizione_ValoriDefault.GetByPk(parcodiceProfilo,utente);
               
                    if (tipiDB != null)
                    {
                        return GetGestioneByDB(tipiDB);
                    }else
                    {
                        return null;
                    }
            }
            catch (Exception ex)
            {
                // The error is logged under the method name and reaches the caller only as a null
                // result, the same value returned for a missing record.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }

        /// <summary>
        /// Always inserts, whatever IsNew says. Returns the result of the record's Insert, or 0 if
        /// any step throws.
        /// </summary>
        public Int32 Insert()
        {
            try
            {
                // If ValorizzaRecordByDB caught an exception and returned null, the call on the
                // next line throws and this method's own catch returns 0.
                Lanveren.Model.DB.Acquisizione_ValoriDefault tipoDB = ValorizzaRecordByDB();
                return tipoDB.Insert();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Chooses the database operation from IsNew: an object made by a constructor is inserted,
        /// and one loaded through GetByPK is updated. Neither this method nor Insert sets IsNew to
        /// false after writing.
        /// </summary>
        public Int32 Update()
        {
            try
            {
                Lanveren.Model.DB.Acquisizione_ValoriDefault tipoDB = ValorizzaRecordByDB();
                if (IsNew)
                    return tipoDB.Insert();
                else
                    return tipoDB.Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Deletes through a record that carries all twelve current values, including CodiceProfilo
        /// and Utente. Returns the record's result, or 0 on any exception.
        /// </summary>
        public Int32 Delete()
        {
            try
            {
                Lanveren.Model.DB.Acquisizione_ValoriDefault tipoDB = ValorizzaRecordByDB();
                return tipoDB.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }
        #endregion
        #region Private Method
        /// <summary>
        /// Uses the parameterless constructor, which sets IsNew to true. The object initializer
        /// runs after the constructor and resets IsNew to false, so Update saves a loaded object
        /// with an update rather than an insert. The sender of the current instance is not carried
        /// over.
        /// </summary>
        private ClsAcquisizioneValoriDefault GetGestioneByDB(Lanveren.Model.DB.Acquisizione_ValoriDefault tipiDB)
        {
                   ClsAcquisizioneValoriDefault  objTipiDB = new ClsAcquisizioneValoriDefault()
                       {
                                       TipoAcquisizione=tipiDB.TipoAcquisizione,
                                       Alimentazione=tipiDB.Alimentazione,
                                       TipoImmagine= tipiDB.TipoImmagine,
                                       Luminosita= tipiDB.Luminosita,
                                       Contrasto= tipiDB.Contrasto,
                                       Risoluzione= tipiDB.Risoluzione,
                                       FormatoPagina= tipiDB.FormatoPagina,
                                       Deskew= tipiDB.Deskew,
                                       Duplex= tipiDB.Duplex,
                                       EliminaPagineBianche= tipiDB.EliminaPagineBianche,
                                       CodiceProfilo =tipiDB.CodiceProfilo,
                                       Utente =tipiDB.Utente,
                                       IsNew = false,
                       };
            return objTipiDB;
        }

        /// <summary>
        /// Builds a new database record holding the twelve current values; IsNew is not part of the
        /// record. Logs the error and returns null if the copy throws.
        /// </summary>
        private Lanveren.Model.DB.Acquisizione_ValoriDefault ValorizzaRecordByDB()
        {
            try
            {
                Lanveren.Model.DB.Acquisizione_ValoriDefault  objTipiDB = new Lanveren.Model.DB.Acquisizione_ValoriDefault()
                {
                                TipoAcquisizione=TipoAcquisizione,
                                 Alimentazione=Alimentazione,
                                 TipoImmagine= TipoImmagine,
                                 Luminosita= Luminosita,
                                 Contrasto= Contrasto,
                                 Risoluzione= Risoluzione,
                                 FormatoPagina= FormatoPagina,
                                 Deskew= Deskew,
                                 Duplex= Duplex,
                                 EliminaPagineBianche= EliminaPagineBianche,
                                 CodiceProfilo =CodiceProfilo,
                                 Utente =Utente
                    
                };

                return objTipiDB;

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }

        }

        #endregion
        #region Class List<ClsAcquisizioneValoriDefault>
                 /// <summary>
                 /// Classe Lista di Oggetti ClsAcquisizioneValoriDefault 
                 /// </summary>
                 [Serializable]
                 public class ClsAcquisizioneValoriDefault_Collection : List<ClsAcquisizioneValoriDefault>
                 {
                        #region TotaleRighe
                        /// <summary>
                        /// This value is kept apart from Count: adding or removing items does not
                        /// change it, so whatever code fills the list has to set it.
                        /// </summary>
                        private int _totaleRighePerPaginazione;
                        /// <summary>
                        /// Indica il totale delle righe da usare per la paginazione
                        /// </summary>
                        public int TotaleRighePerPaginazione
                        {
                            get { return _totaleRighePerPaginazione; }
                            set { _totaleRighePerPaginazione = value; }
                        }
                        #endregion
                 }        
                #endregion
    }
    #endregion
}

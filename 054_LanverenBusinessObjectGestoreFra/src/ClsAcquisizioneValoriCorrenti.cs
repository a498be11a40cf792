/*
 * Wraps the current scan-setting records (Acquisizione_ValoriCorrenti) as business objects and
 * maps them field by field between the inherited properties and the data-layer record. The read
 * methods, GetAllCollection and GetByPK, load records and convert each through GetGestioneByDB.
 * Write methods build a fresh record through ValorizzaRecordByDB and call its Insert, Update,
 * Delete or DeleteByUtente. IsNew is true after either constructor and false on objects built from
 * a loaded record, and Update uses it to choose between insert and update. Each public method
 * catches exceptions, reports them through ClsException.GestException, and returns null or 0.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
	/// Summary description for Acquisizione_ValoriCorrenti
	/// </summary>
	public class ClsAcquisizioneValoriCorrenti : ClsAcquisizioneValori
	{
        private const string NomeClasse = "ClsAcquisizioneValoriCorrenti";
        public ClsAcquisizioneValoriCorrenti() : base()
        {
            // Newly constructed objects count as unsaved, so a later Update call inserts instead
            // of updating.
            this.IsNew = true;
        }

        public ClsAcquisizioneValoriCorrenti(Object senderPerGestore) : base(senderPerGestore)
        {
            this.IsNew = true;
        }


        /// <summary>
        /// List of business objects with a pagination total; GetAllCollection leaves
        /// TotaleRighePerPaginazione at 0 unless a caller sets it.
        /// </summary>
        [Serializable()]
        public class ClsAcquisizioneValoriCorrenti_Collection : System.Collections.Generic.List<ClsAcquisizioneValoriCorrenti>
        {
            int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        /// <summary>
        /// Called on any instance, since it ignores the instance's own values; when the data layer
        /// returns no records, the result is an empty collection.
        /// </summary>
        public ClsAcquisizioneValoriCorrenti.ClsAcquisizioneValoriCorrenti_Collection GetAllCollection()
        {
            try
            {
                // The loop below walks this collection directly, so a null here throws and ends in
                // the catch, giving null.
                Acquisizione_ValoriCorrenti_Collection tipiAcquisizione = Acquisizione_ValoriCorrenti.GetAllCollection();
                ClsAcquisizioneValoriCorrenti.ClsAcquisizioneValoriCorrenti_Collection result = new ClsAcquisizioneValoriCorrenti.ClsAcquisizioneValoriCorrenti_Collection();
                foreach (Acquisizione_ValoriCorrenti tipiDB in tipiAcquisizione)
                {
                    result.Add(this.GetGestioneByDB(tipiDB));
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        /// <summary>
        /// Returns null both when no record matches the profile code and user pair and when the
        /// lookup throws.
        /// </summary>
        public ClsAcquisizioneValoriCorrenti GetByPK(Object parcodiceProfilo, Object utente)
        {
            try
            {
                Acquisizione_ValoriCorrenti tipiAcquisizioneDB = Acquisizione_ValoriCorrenti.GetByPk(parcodiceProfilo, utente);
                if (tipiAcquisizioneDB != null)
                {
                    return this.GetGestioneByDB(tipiAcquisizioneDB);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPK");
                return null;
            }
        }
        public int Insert()
        {
            try
            {
                // Builds a record from the current property values and returns the data layer's
                // Insert result, or 0 on exception.
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Insert or update is chosen by IsNew: true on objects made with either constructor, false
        /// on objects returned by GetAllCollection or GetByPK.
        /// </summary>
        public int Update()
        {
            try
            {
                Acquisizione_ValoriCorrenti recordDB = this.ValorizzaRecordByDB();
                if (this.IsNew)
                {
                    return recordDB.Insert();
                }
                else
                {
                    return recordDB.Update();
                }                    
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
        public int Delete()
        {
            try
            {
                // The delete uses the key values copied from this object, so CodiceProfilo and
                // Utente must be set first.
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }
        public int DeleteByUtente()
        {
            try
            {
                return this.ValorizzaRecordByDB().DeleteByUtente();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "DeleteByUtente");
                return 0;
            }
        }
        // *** PRIVATE ************************************************************************************
        private ClsAcquisizioneValoriCorrenti GetGestioneByDB(Acquisizione_ValoriCorrenti tipiDB)
        {
            // The initializer runs after the parameterless constructor, so IsNew = false here
            // replaces the true set by that constructor, marking the object as loaded from
            // storage.
            return new ClsAcquisizioneValoriCorrenti()
            {
                TipoAcquisizione = tipiDB.TipoAcquisizione,
                Alimentazione = tipiDB.Alimentazione,
                TipoImmagine = tipiDB.TipoImmagine,
                Luminosita = tipiDB.Luminosita,
                Contrasto = tipiDB.Contrasto,
                Risoluzione = tipiDB.Risoluzione,
                FormatoPagina = tipiDB.FormatoPagina,
                Deskew = tipiDB.Deskew,
                Duplex = tipiDB.Duplex,
                EliminaPagineBianche = tipiDB.EliminaPagineBianche,
                CodiceProfilo = tipiDB.CodiceProfilo,
                Utente = tipiDB.Utente,
                IsNew = false
                
            };
        }
        /// <summary>
        /// Copies every persisted property onto a new data-layer record; the record's own IsNew is
        /// always false regardless of this object's IsNew.
        /// </summary>
        private Acquisizione_ValoriCorrenti ValorizzaRecordByDB()
        {
            try
            {
                return new Acquisizione_ValoriCorrenti()
                {
                    TipoAcquisizione = this.TipoAcquisizione,
                    Alimentazione = this.Alimentazione,
                    TipoImmagine = this.TipoImmagine,
                    Luminosita = this.Luminosita,
                    Contrasto = this.Contrasto,
                    Risoluzione = this.Risoluzione,
                    FormatoPagina = this.FormatoPagina,
                    Deskew = this.Deskew,
                    Duplex = this.Duplex,
                    EliminaPagineBianche = this.EliminaPagineBianche,
                    CodiceProfilo = this.CodiceProfilo,
                    Utente = this.Utente,
                    IsNew = false,
                };
            }
            catch(Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
    }//Fine ClsAcquisizioneValoriCorrenti
}

/*
 * Business-layer wrapper for per-user acquisition profiles, each keyed by a numeric code plus the
 * owning user login and carrying a description. Lookups call static finders on the
 * Lanveren.Model.DB.Acquisizione_Profili record type and turn each record found into a new
 * instance through GetClsAcquisizione_ProfiliByDB. Writes go the other way: ValorizzaRecordByDB
 * builds a DB record from this instance's fields, and Insert, Update or Delete is called on it.
 * Each lookup and write method catches exceptions, reports them through ClsException.GestException
 * with ATTENZIONE severity, and returns null, false or 0 instead of throwing. Insert chooses the
 * new code itself from the user's existing profiles and ignores the Codice set on this instance.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAcquisizione_Profili : Cls_Base
    {
        #region Variabili private

        private const string NomeClasse = "ClsAcquisizione_Profili";

        #endregion
        #region Variabili statiche

         /// <summary>
         /// Static, so one value is shared by every instance, unlike the per-instance
         /// senderPerGestore set by the sender constructor.
         /// </summary>
         public static object senderStatico;

        #endregion
        #region Variabili private
         private int codice;
         private string utente;
         private string descrizione;

        #endregion
        public ClsAcquisizione_Profili()
        {
        }
        /// <summary>
        /// Hands the sender to Cls_Base and also stores it in senderPerGestore. Instances built by
        /// GetClsAcquisizione_ProfiliByDB use the parameterless constructor, so they carry no
        /// sender.
        /// </summary>
        public ClsAcquisizione_Profili(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
        }
        #region Proprietà

        /// <summary>
        /// Kept as int but narrowed to Int16 when written to the record, so only values in the
        /// Int16 range are stored unchanged.
        /// </summary>
        public int Codice
        {
            get { return codice; }
            set { codice = value; }
        }
        /// <summary>
        /// Login that owns the profile. Together with Codice it forms the key used by GetByPK, and
        /// Insert reads it to find the user's existing codes, so it must be set before Insert is
        /// called.
        /// </summary>
        public string Utente
        {
            get { return utente; }
            set { utente = value; }
        }
        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        #endregion
        #region Operazioni sul database

        /// <summary>
        /// Effettua come parametro di ricerca la chiave primaria ed ottiene in relazione alla condizione del where tutte le righe del database.
        /// </summary>
        /// <returns>
        /// Restituisce un oggetto Collezione con tutti gli oggetti ClsAcquisizione_Profili del database.
        /// </returns>
        /// <remarks>
        /// </remarks>

        public ClsAcquisizione_Profili_Collection GetByPKlogin(object par_login)
        {
            // Returns an empty collection when the finder yields null, and null only when an
            // exception is raised. A caller must therefore handle both outcomes.
            try
            {
                Lanveren.Model.DB.Acquisizione_Profili_Collection conn = Lanveren.Model.DB.Acquisizione_Profili.GetBylogin(par_login);
                ClsAcquisizione_Profili_Collection List = new ClsAcquisizione_Profili_Collection();
                ClsDitte myclsditte = new ClsDitte();

                if (conn != null)
                {
                    // Each record gets its own new instance. If a conversion fails,
                    // GetClsAcquisizione_ProfiliByDB returns null and that null is still added to
                    // the list.
                    foreach (Lanveren.Model.DB.Acquisizione_Profili _Acquisizione_Profili in conn)
                    {
                        List.Add(GetClsAcquisizione_ProfiliByDB(_Acquisizione_Profili));
                    }
                }
                return List;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetByPKlogin");
                return null;
            }
        }

        /// <summary>
        /// Existence means only that the finder returned a non-null record. An exception also
        /// yields false, so failure looks the same as no match.
        /// </summary>
        public static bool GetEsistenzaByDescrizioneLogin(object par_Descrizione, object par_Login)
        {
            try
            {
                if (Lanveren.Model.DB.Acquisizione_Profili.GetByDescrizioneLogin(par_Descrizione, par_Login) != null)
                {
                    return true;
                }
                else
                { return false; }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetEsistenzaByDescrizioneLogin");
                return false;
            }
        }

        /// <summary>
        /// Same lookup as GetEsistenzaByDescrizioneLogin, with the description passed first and the
        /// login second, but the record is converted instead of only being tested. Returns null
        /// when nothing matches.
        /// </summary>
        public ClsAcquisizione_Profili GetByPKLoginDescrizione(object par_Descrizione, object par_Login)
        {
            try
            {
                Lanveren.Model.DB.Acquisizione_Profili pp = Lanveren.Model.DB.Acquisizione_Profili.GetByDescrizioneLogin(par_Descrizione, par_Login);
                if (pp != null)
                {
                    return GetClsAcquisizione_ProfiliByDB(pp);
                }
                else { return null; }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetByPKLoginDescrizione");
                return null;
            }
        }

        /// <summary>
        /// Effettua come parametro di ricerca il Pk ed ottiene la relativa classe.
        /// </summary>
        /// <returns>
        /// Restituisce un oggetto ClsAcquisizione_Profili.
        /// </returns>
        /// <remarks>
        /// </remarks>
        public ClsAcquisizione_Profili GetByPK(object par_Codice, object par_Login)
        {
            // Looks up a single profile by code and login. Returns null both when no row exists
            // and when the lookup throws.
            try
            {
                Lanveren.Model.DB.Acquisizione_Profili pp = Lanveren.Model.DB.Acquisizione_Profili.GetByPk(par_Codice, par_Login);
                if (pp != null)
                {
                    return GetClsAcquisizione_ProfiliByDB(pp);
                }
                else { return null; }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetByPK");
                return null;
            }
        }
        /// <summary>
        /// Insert sul db.
        /// richiama il ValorizzaRecordByDB() e passo il valore al record.
        /// </summary>
        /// <returns>
        /// Restituisce il codice assegnato al nuovo profilo.
        /// </returns>
        /// <remarks>
        /// </remarks>
        public int Insert()
        {
            // The new code is the highest existing code for this.utente plus one. For example,
            // existing codes 1, 3 and 7 give 8, and a user with no profiles gets 1. The method
            // returns that code, not a row count, and 0 means failure. The value returned by the
            // record's Insert is discarded.
            try
            {
                Acquisizione_Profili myAcquisizione_Profili = this.ValorizzaRecordByDB();
                Lanveren.Model.DB.Acquisizione_Profili_Collection CollAcquisizione_Profili = Lanveren.Model.DB.Acquisizione_Profili.GetBylogin(this.utente);
                int NewKeyCodice = 0;
                if (CollAcquisizione_Profili != null)
                {
                    foreach (Acquisizione_Profili rigaAcq in CollAcquisizione_Profili)
                    {
                        // Profiles whose code is null are skipped, so they never raise the
                        // maximum.
                        if (rigaAcq.Codice.HasValue)
                        {
                            if (rigaAcq.Codice.Value > NewKeyCodice)
                                NewKeyCodice = rigaAcq.Codice.Value;
                        }
                    }
                }
                NewKeyCodice = NewKeyCodice + 1;
                // Only the record receives the new code; this instance's Codice keeps its previous
                // value. Callers that need the new key must use the return value.
                myAcquisizione_Profili.Codice = (Int16)NewKeyCodice;
                myAcquisizione_Profili.Insert();
                return NewKeyCodice;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Update sul db.
        /// richiama il ValorizzaRecordByDB() e passo il valore al record.
        /// </summary>
        /// <returns>
        /// Restituisce un int che contiene il nr di righe interessate all'operazione.
        /// </returns>
        /// <remarks>
        /// </remarks>
        public int Update()
        {
            try
            {
                // The record is rebuilt from the current Codice, Utente and Descrizione, so Codice
                // and Utente must name an existing row. Returns whatever the record's Update
                // returns, or 0 on exception.
                Acquisizione_Profili myAcquisizione_Profili = this.ValorizzaRecordByDB();
                return myAcquisizione_Profili.Update();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Update");
                return 0;
            }
        }

        /// <summary>
        ///  Operazione di delete sul record del database +
        /// </summary>
        /// <remarks>
        /// Operazione di delete sul database.
        /// Richiama il metodo ValorizzaRecordByDB().
        /// </remarks>
        public int Delete()
        {
            try
            {
                // Like Update, this rebuilds the record from the current fields and relies on the
                // record's own Delete to act on it. Returns 0 on exception.
                Acquisizione_Profili myAcquisizione_Profili = this.ValorizzaRecordByDB();
                return myAcquisizione_Profili.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Delete");
                return 0;
            }
        }
        /// <summary>
        /// Metodo di conversione per il record profilo.
        /// </summary>
        /// <returns>
        /// Restituisce un oggetto Acquisizione_Profili per il record.
        /// </returns>
        /// <remarks>
        /// </remarks>
        private Acquisizione_Profili ValorizzaRecordByDB()
        {
            try
            {
                // A fresh record is built on every call, so changes made to it never flow back
                // into this instance.
                Acquisizione_Profili myAcquisizione_Profili = new Acquisizione_Profili()
                {
                    Utente = this.utente,
                    Codice = (Int16)this.Codice,
                    Descrizione = this.Descrizione
                };
                return myAcquisizione_Profili;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "ValorizzaRecordByDB");
                return null;
            }
        }
        #endregion

        #region Metodi di conversione

        /// <summary>
        ///  Metodo che converte un oggetto Acquisizione_Profili in oggetto ClsAcquisizione_Profili
        /// </summary>
        /// <param name="DBAcquisizione">Oggetto Acquisizione_Profili</param>
        /// <returns>Oggetto ClsAcquisizione_Profili</returns>
        /// <remarks>
        /// </remarks>
        private ClsAcquisizione_Profili GetClsAcquisizione_ProfiliByDB(Lanveren.Model.DB.Acquisizione_Profili DBAcquisizione)
        {
            try
            {
                ClsAcquisizione_Profili myClsAcquisizione_Profili = new ClsAcquisizione_Profili();
                myClsAcquisizione_Profili.Utente = DBAcquisizione.Utente;
                // A null code on the record leaves Codice at its default of 0.
                if (DBAcquisizione.Codice.HasValue)
                    myClsAcquisizione_Profili.Codice = DBAcquisizione.Codice.Value;
                myClsAcquisizione_Profili.Descrizione = DBAcquisizione.Descrizione;                
                return myClsAcquisizione_Profili;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetClsAcquisizione_ProfiliByDB");
                return null;
            }
        }
        #endregion
        #region Classe collezione generica

        /// <summary>
        /// List of converted profiles with an extra TotaleRighePerPaginazione total for paging.
        /// GetByPKlogin fills the list but leaves this total at 0.
        /// </summary>
        [Serializable()]
        public class ClsAcquisizione_Profili_Collection : System.Collections.Generic.List<ClsAcquisizione_Profili>
        {
            private int _totaleRighePerPaginazione;

            public ClsAcquisizione_Profili_Collection()
            {
            }

            public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
}

using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Lanveren.BusinessObject.Utilities;
using Lanveren.Model.DB;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAcquisizione_PreferenzeUtenti : Cls_Base
    {
        #region Variabili private

        private const string NomeClasse = "ClsAcquisizione_PreferenzeUtenti";

        #endregion
        #region Variabili statiche

        public static object senderStatico;

        #endregion
        #region Variabili private

        private string utente;
        private int lastProfilo;
        private string lastPeriferica;


        #endregion
        public ClsAcquisizione_PreferenzeUtenti()
        {
        }
        public ClsAcquisizione_PreferenzeUtenti(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
        }
        #region Proprietà

        public string Utente
        {
            get { return utente; }
            set { utente = value; }
        }
        public int LastProfilo
        {
            get { return lastProfilo; }
            set { lastProfilo = value; }
        }
        public string LastPeriferica
        {
            get { return lastPeriferica; }
            set { lastPeriferica = value; }
        }

        #endregion
        #region Operazioni sul database

        /// <summary>
        /// Effettua come parametro di ricerca il Pk ed ottiene la relativa classe.
        /// </summary>
        /// <returns>
        /// Restituisce un oggetto ClsAcquisizione_PreferenzeUtenti.
        /// </returns>
        /// <remarks>
        /// </remarks>
        public ClsAcquisizione_PreferenzeUtenti GetByLogin(string login)
        {
            try
            {
                Lanveren.Model.DB.Acquisizione_PreferenzeUtenti pp = Lanveren.Model.DB.Acquisizione_PreferenzeUtenti.GetByPk(login);
                if (pp != null)
                {
                    return GetAcquisizione_PreferenzeUtentiByDB(pp);
                }
                else { return null; }
            }
            catch
            {
                ClsException.GestException(enumErrore.ACQ_PREFERUTENTI_IMPOSSIBILE_RECUPERARE_PACQUISIZIONE, enumErrorType.ATTENZIONE);
                return null;
            }
        }

        #endregion

        #region Metodi di conversione

        /// <summary>
        ///  Metodo che converte un oggetto Acquisizione_PreferenzeUtenti in oggetto ClsAcquisizione_PreferenzeUtenti
        /// </summary>
        /// <param name="DBAcquisizione">Oggetto Acquisizione_PreferenzeUtenti</param>
        /// <returns>Oggetto ClsAcquisizione_PreferenzeUtenti</returns>
        /// <remarks>
        /// </remarks>
        private ClsAcquisizione_PreferenzeUtenti GetAcquisizione_PreferenzeUtentiByDB(Lanveren.Model.DB.Acquisizione_PreferenzeUtenti DBAcquisizione)
        {
            try
            {
                ClsAcquisizione_PreferenzeUtenti myClsAcquisizione_PreferenzeUtenti = new ClsAcquisizione_PreferenzeUtenti();
                myClsAcquisizione_PreferenzeUtenti.Utente = DBAcquisizione.Utente;
                if (DBAcquisizione.LastProfilo.HasValue)
                {
                    myClsAcquisizione_PreferenzeUtenti.LastProfilo = DBAcquisizione.LastProfilo.Value;
                }
                myClsAcquisizione_PreferenzeUtenti.LastPeriferica = DBAcquisizione.LastPeriferica;
                return myClsAcquisizione_PreferenzeUtenti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "GetAcquisizione_PreferenzeUtentiByDB");
                return null;
            }
        }
        /// <summary>
        /// Insert sul db.
        /// richiama il ValorizzaRecordByDB() e passo il valore al record.
        /// </summary>
        /// <returns>
        /// Restituisce un int che contiene il nr di righe interessate all'operazione.
        /// </returns>
        /// <remarks>
        /// </remarks>
        public int Insert()
        {
            try
            {
                Acquisizione_PreferenzeUtenti myAcquisizione_PreferenzeUtenti = this.ValorizzaRecordByDB();
                return myAcquisizione_PreferenzeUtenti.Insert();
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
                Acquisizione_PreferenzeUtenti myAcquisizione_PreferenzeUtenti = this.ValorizzaRecordByDB();
                return myAcquisizione_PreferenzeUtenti.Update();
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
                Acquisizione_PreferenzeUtenti myAcquisizione_PreferenzeUtenti = this.ValorizzaRecordByDB();
                return myAcquisizione_PreferenzeUtenti.Delete();
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "Delete");
                return 0;
            }
        }
        /// <summary>
        /// Metodo di conversione per il record acquisizione preferenze utenti.
        /// </summary>
        /// <returns>
        /// Restituisce un oggetto Acquisizione_PreferenzeUtenti per il record link.
        /// </returns>
        /// <remarks>
        /// </remarks>
        private Acquisizione_PreferenzeUtenti ValorizzaRecordByDB()
        {
            try
            {
                Acquisizione_PreferenzeUtenti myAcquisizione_PreferenzeUtenti = new Acquisizione_PreferenzeUtenti()
                {
                    Utente = Utente,
                    LastPeriferica = LastPeriferica,
                    LastProfilo = (Int16)LastProfilo
                };
                return myAcquisizione_PreferenzeUtenti;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ATTENZIONE, "ValorizzaRecordByDB");
                return null;
            }
        }

        #endregion
        #region Classe collezione generica

        [Serializable()]
        public class ClsAcquisizione_PreferenzeUtenti_Collection : System.Collections.Generic.List<ClsAcquisizione_PreferenzeUtenti>
        {
            private int _totaleRighePerPaginazione;

            public ClsAcquisizione_PreferenzeUtenti_Collection()
            {
            }

            public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
}

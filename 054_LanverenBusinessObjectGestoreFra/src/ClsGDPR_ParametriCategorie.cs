/*
 * Represents one category entry for a group code, with six event flags and a description, and maps
 * it to and from the Lanveren.Model.DB.GDPR_ParametriCategorie data record. ValorizzaRecord feeds
 * Insert, Update and Delete from the current properties, and ValorizzaClasseByDB builds instances
 * for the two loaders. Flags travel as "S"/"N" strings, while IsNew is copied as a bool in both
 * directions. GetAllByCodiceGruppo also stamps the requested group onto rows that come back
 * without one, so those items carry the requested code.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsGDPR_ParametriCategorie : Cls_Base
    {
        #region " Members "

        /// <summary>
        /// No default and no key generation: whatever the caller sets is what Insert, Update and
        /// Delete send.
        /// </summary>
        private int _CodiceCategoria;
        /// <summary>
        /// Starts as null, unlike DescrizioneCategoria, which starts empty.
        /// </summary>
        private string _CodiceGruppo;
        private bool _EventoInserimento;
        private bool _EventoVisualizzazione;
        private bool _EventoModifica;
        private bool _EventoCancellazione;
        private bool _EventoExport;
        private bool _EventoStampa;
        private string _DescrizioneCategoria = "";
        /// <summary>
        /// Carried to and from the data record unchanged; nothing else in this file sets or reads
        /// it.
        /// </summary>
        private bool _IsNew;

        #endregion

        #region " Fields "

        private const string NomeClasse = "ClsGDPR_ParametriCategorie";

        public int CodiceCategoria
        {
            set { _CodiceCategoria = value; }
            get { return _CodiceCategoria; }
        }
        public string CodiceGruppo
        {
            set { _CodiceGruppo = value; }
            get { return _CodiceGruppo; }
        }
        public bool EventoInserimento
        {
            set { _EventoInserimento = value; }
            get { return _EventoInserimento; }
        }
        public bool EventoVisualizzazione
        {
            set { _EventoVisualizzazione = value; }
            get { return _EventoVisualizzazione; }
        }
        public bool EventoModifica
        {
            set { _EventoModifica = value; }
            get { return _EventoModifica; }
        }
        public bool EventoCancellazione
        {
            set { _EventoCancellazione = value; }
            get { return _EventoCancellazione; }
        }
        public bool EventoExport
        {
            set { _EventoExport = value; }
            get { return _EventoExport; }
        }
        public bool EventoStampa
        {
            set { _EventoStampa = value; }
            get { return _EventoStampa; }
        }
        public string DescrizioneCategoria
        {
            set { _DescrizioneCategoria = value; }
            get { return _DescrizioneCategoria; }
        }

        public bool IsNew
        {
            set { _IsNew = value; }
            get { return _IsNew; }
        }

        #endregion

        #region " Constructors "

        public ClsGDPR_ParametriCategorie()
        {
            
        }

        public ClsGDPR_ParametriCategorie(System.Object senderPerGestore) : base(senderPerGestore)
        {
            
        }

        #endregion

        #region " Methods "

        /// <summary>
        /// Each of the six Evento flags becomes "S" when true and "N" when false; CodiceCategoria,
        /// CodiceGruppo, DescrizioneCategoria and IsNew are copied as they are.
        /// </summary>
        private Lanveren.Model.DB.GDPR_ParametriCategorie ValorizzaRecord()
        {
            Lanveren.Model.DB.GDPR_ParametriCategorie objDb = new Lanveren.Model.DB.GDPR_ParametriCategorie();

            objDb.CodiceCategoria = CodiceCategoria;
            objDb.CodiceGruppo = CodiceGruppo;
            objDb.EventoInserimento = (EventoInserimento ? "S" : "N");
            objDb.EventoVisualizzazione = (EventoVisualizzazione ? "S" : "N");
            objDb.EventoModifica = (EventoModifica ? "S" : "N");
            objDb.EventoCancellazione = (EventoCancellazione ? "S" : "N");
            objDb.EventoExport = (EventoExport ? "S" : "N");
            objDb.EventoStampa = (EventoStampa ? "S" : "N");
            objDb.DescrizioneCategoria = DescrizioneCategoria;
            objDb.IsNew = IsNew;

            return objDb;
        }

        /// <summary>
        /// Only an exact "S" reads as true, so null or any other text gives false for that event. A
        /// null CodiceCategoria leaves the property at 0.
        /// </summary>
        private static ClsGDPR_ParametriCategorie ValorizzaClasseByDB(Lanveren.Model.DB.GDPR_ParametriCategorie objDb)
        {
            ClsGDPR_ParametriCategorie objClasse = new ClsGDPR_ParametriCategorie();

            if (objDb.CodiceCategoria != null)
            {
                objClasse.CodiceCategoria = objDb.CodiceCategoria.Value;
            }
            objClasse.CodiceGruppo = objDb.CodiceGruppo;
            objClasse.EventoInserimento = (objDb.EventoInserimento == "S");
            objClasse.EventoVisualizzazione = (objDb.EventoVisualizzazione == "S");
            objClasse.EventoModifica = (objDb.EventoModifica == "S");
            objClasse.EventoCancellazione = (objDb.EventoCancellazione == "S");
            objClasse.EventoExport = (objDb.EventoExport == "S");
            objClasse.EventoStampa = (objDb.EventoStampa == "S");
            objClasse.DescrizioneCategoria = objDb.DescrizioneCategoria;
            objClasse.IsNew = objDb.IsNew;

            return objClasse;
        }

        #region " Dati "

        /// <summary>
        /// Inserimento corrente oggetto
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Insert(ref string erroreRet)
        {
            try
            {
                // Unlike the settings class, no key is computed here; the record is sent with the
                // CodiceCategoria and CodiceGruppo already set on the instance.
                Lanveren.Model.DB.GDPR_ParametriCategorie objDb = ValorizzaRecord();

                objDb.Insert();
                return true;
            }
            catch (Exception eccezione)
            {
                // On failure erroreRet is replaced with a prefixed message holding the full
                // exception text.
                erroreRet = "Inserimento non effettuato. Err: '" + eccezione.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Aggiorna oggetto corrente
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Update(ref string erroreRet)
        {
            try
            {
                // The record sent carries every current property, including the flags the caller
                // left unchanged.
                Lanveren.Model.DB.GDPR_ParametriCategorie objDb = ValorizzaRecord();

                objDb.Update();
                return true;
            }
            catch (Exception eccezione)
            {
                // Bare exception text, without the prefix that Insert and Delete add.
                erroreRet = eccezione.ToString();
                return false;
            }
        }

        /// <summary>
        /// Elimina oggetto corrente
        /// </summary>
        /// <param name="erroreRet">valore che restituisce l'errore in caso di fallimento</param>
        /// <returns>vero se riuscita altrimenti falso</returns>
        /// <remarks></remarks>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                // Built like the update record, so the current key properties decide what is sent
                // for deletion.
                Lanveren.Model.DB.GDPR_ParametriCategorie objDb = ValorizzaRecord();

                objDb.Delete();
                return true;
            }
            catch (Exception eccezione)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + eccezione.ToString() + "'";
                return false;
            }
        }

        public static ClsGDPR_ParametriCategorie_Collection GetAllCollection()
        {
            try
            {
                // Loads through GetAllCollectionDecodifica rather than a plain load; its rows then
                // go through the same mapping as any other.
                Lanveren.Model.DB.GDPR_ParametriCategorie_Collection collection = Lanveren.Model.DB.GDPR_ParametriCategorie.GetAllCollectionDecodifica();
                ClsGDPR_ParametriCategorie_Collection newCollection = new ClsGDPR_ParametriCategorie_Collection();

                // A null result gives an empty collection, whereas an exception is logged and
                // gives null, so callers see two different empty outcomes.
                if (collection != null)
                {
                    foreach (Lanveren.Model.DB.GDPR_ParametriCategorie objDb in collection)
                    {
                        newCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return newCollection;
            }
            catch (Exception eccezione)
            {
                Utility.ClsException.GestException(eccezione.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        
        public static ClsGDPR_ParametriCategorie_Collection GetAllByCodiceGruppo(string _CodiceGruppo)
        {
            try
            {
                // The group code is passed to the data layer unchanged, including when it is null
                // or empty.
                Lanveren.Model.DB.GDPR_ParametriCategorie_Collection collection = Lanveren.Model.DB.GDPR_ParametriCategorie.GetAllByCodiceGruppo(_CodiceGruppo);
                ClsGDPR_ParametriCategorie_Collection newCollection = new ClsGDPR_ParametriCategorie_Collection();

                if (collection != null)
                {
                    foreach (Lanveren.Model.DB.GDPR_ParametriCategorie objDb in collection)
                    {
                        // A row with no group of its own receives the requested code; for example,
                        // calling with "G1" turns a row whose CodiceGruppo is null into one with
                        // "G1", while rows that already have a group keep it. The data row is
                        // changed before mapping, so the mapped instance sees the filled-in code.
                        if (String.IsNullOrEmpty(objDb.CodiceGruppo))
                        {
                            objDb.CodiceGruppo = _CodiceGruppo;
                        }
                        newCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return newCollection;
            }
            catch (Exception eccezione)
            {
                // Logged under this method's name and not rethrown; the caller gets null.
                Utility.ClsException.GestException(eccezione.ToString(), Utility.enumErrorType.ERRORE, "GetAllByCodiceGruppo");
                return null;
            }
        }

        #endregion

        #endregion

    }

    /// <summary>
    /// Collection returned by both loaders; TotaleRighePerPaginazione stays 0 because neither
    /// loader sets it.
    /// </summary>
    [Serializable]
    public class ClsGDPR_ParametriCategorie_Collection : System.Collections.Generic.List<ClsGDPR_ParametriCategorie>
    {
        private int _totaleRighePerPaginazione = 0;
        public ClsGDPR_ParametriCategorie_Collection()
        {
        }

        #region " Properties "

        /// <summary>
        /// Valore totale delle righe per la paginazione
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        
        #endregion
    }

}

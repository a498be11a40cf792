/*
 * Reads, validates and saves the links between a business object's fields and a category's fields,
 * keyed by company, object code, object type, category, series and register.
 * GetByAziendaBusCodOggetto fetches the stored links, applies the register filter and copies each
 * link into a clsDIFF_Link_CampiOggetto_CampiCategoria, with the field description looked up from
 * StrutturaProspettive. GetCorpoDB runs the same query with its values taken from a
 * BUS_Link_CampiOggetto_CampiCategoria. For writing, the properties are copied into a new database
 * record, and Insert, Update or Delete is called on that record. ValidaDatiMessaggio reports the
 * first missing value, and ValidaDati turns that message into a logged true or false.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Della collezione DIFF_Link_CampiOggetto_CampiCategoria
    /// </summary>
    public class clsDIFF_Link_CampiOggetto_CampiCategoria : Cls_Base
    {
        private const String NomeClasse = "clsDIFF_Link_CampiOggetto_CampiCategoria.cs";

        bool _IsNew;
        public clsDIFF_Link_CampiOggetto_CampiCategoria() : base()
        { }

        public clsDIFF_Link_CampiOggetto_CampiCategoria(object sender) : base(sender)
        { }

        /// <summary>
        /// Declared with new, these hide any Cls_Base members of the same names, so access through
        /// a Cls_Base reference reaches the base members instead of these.
        /// </summary>
        public new String AziendaBusiness { get; set; }
        public new String CodOggetto { get; set; }
        public new String TipologiaOggetto { get; set; }
        public int? CodCategoria { get; set; }
        public String NomeCampoBus { get; set; }
        /// <summary>
        /// Not nullable, so an unset field code is 0, which is exactly what ValidaDatiMessaggio
        /// rejects.
        /// </summary>
        public int CodiceCampoBed { get; set; }
        public String Serie { get; set; }
        public String Registro { get; set; }
        /// <summary>
        /// Filled only when reading links and never copied into the database record.
        /// </summary>
        public String DescrCampoBed { get; set; }
        /// <summary>
        /// A plain in-memory flag that is not copied to the database record by the write methods.
        /// </summary>
        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #region Metodi di gestione classi
        /// <summary>
        /// Ritorna la lista dei Link_CampiOggetto_CampiCategoria
        /// </summary>
        /// <param name="aziendaBusiness"></param>
        /// <param name="codOggetto"></param>
        /// <returns></returns>
        public static clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection GetByAziendaBusCodOggetto(Object aziendaBusiness, String codOggetto, String tipologiaAggetto, int? codiceCategoria, String serie, String Registro)
        {
            try
            {
                // The stored rows are filtered by company, object code, object type, category and
                // series, then here by register when one is given.
                Lanveren.Model.DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection coll = Lanveren.Model.DB.DIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(aziendaBusiness, codOggetto, tipologiaAggetto, codiceCategoria, serie);
                clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection collDiff = new clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection();

                foreach (DIFF_Link_CampiOggetto_CampiCategoria item in coll)
                {
                    // The comparison is exact, so a difference in case or spacing also skips a
                    // row; a null or empty Registro keeps every row.
                    if (!String.IsNullOrEmpty(Registro) && item.Registro != Registro)
                        continue;
                    clsDIFF_Link_CampiOggetto_CampiCategoria collItem = new clsDIFF_Link_CampiOggetto_CampiCategoria();
                    // ToString here and .Value on CodiceCampoBed below throw when the stored value
                    // is null; the catch then discards the whole list and returns null, not just
                    // the bad row.
                    collItem.AziendaBusiness = item.AziendaBusiness.ToString();
                    collItem.CodCategoria = item.CodCategoria;
                    collItem.CodOggetto = item.CodOggetto;
                    collItem.TipologiaOggetto = item.TipologiaOggetto;
                    collItem.Serie = item.Serie;
                    collItem.NomeCampoBus = item.NomeCampoBus;
                    collItem.CodiceCampoBed = item.CodiceCampoBed.Value;
                    // One lookup runs per kept row, keyed by the category and field code just
                    // copied; any exception from it also ends the whole call with a null result.
                    collItem.DescrCampoBed = StrutturaProspettive.GetByCodiceNumCampo(collItem.CodCategoria, collItem.CodiceCampoBed).Descrizione;
                    collItem.Registro = item.Registro;

                    collDiff.Add(collItem);
                }
                return collDiff;
            }
            catch (Exception ex)
            {
                // Callers get null on failure, which is different from the empty collection
                // returned when no row matches.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByAziendaBusCodOggetto");
                return null;
            }
        }
        /// <summary>
        /// Ritorna il corpo del DIFF_Link_CampiOggetto_CampiCategoria
        /// </summary>
        /// <param name="t"></param>
        /// <returns></returns>
        public static clsDIFF_Link_CampiOggetto_CampiCategoria.clsDIFF_Link_CampiOggetto_CampiCategoria_Collection GetCorpoDB(BUS_Link_CampiOggetto_CampiCategoria t)
        {
            try
            {
                // The source's TitoloForm is passed where the object type is expected, and its
                // Registro drives the in-memory register filter.
                return GetByAziendaBusCodOggetto(t.AziendaBusiness, t.CodOggetto, t.TitoloForm, t.CodCategoria, t.Serie,t.Registro);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetCorpoDB");
                return null;
            }
        }
        /// <summary>
        /// Ritorna il record del link relativo al oggetto Bus - Categoria BF
        /// </summary>
        /// <returns></returns>
        private Lanveren.Model.DB.DIFF_Link_CampiOggetto_CampiCategoria ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB()
        {
            try
            {
                // Every property except DescrCampoBed and IsNew is copied, so Update and Delete
                // act on whatever stored row these values identify; set them all before calling a
                // write method.
                Lanveren.Model.DB.DIFF_Link_CampiOggetto_CampiCategoria ln = new Lanveren.Model.DB.DIFF_Link_CampiOggetto_CampiCategoria();
                ln.AziendaBusiness = AziendaBusiness;
                ln.CodCategoria = CodCategoria;
                ln.CodiceCampoBed = CodiceCampoBed;
                ln.CodOggetto = CodOggetto;
                ln.NomeCampoBus = NomeCampoBus;
                ln.TipologiaOggetto = TipologiaOggetto;
                ln.Registro = Registro;
                ln.Serie = Serie;

                return ln;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB");
                return null;
            }
        }
        /// <summary>
        /// Funzione di cancellazione
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            try
            {
                // Returns the record method's result; after a caught exception it logs and returns
                // 0, and Insert and Update behave the same way.
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Delete();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }
        /// <summary>
        /// Inserimento del record secondo la valorizzazione
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            try
            {
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Insert();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Aggiornamento del record secondo la valorizzazione
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            try
            {
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Update();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "Update");
                return 0;
            }

        }
        /// <summary>
        /// ritorna un booleano su condizioni di Errori
        /// </summary>
        /// <param name="bTipoOggettoObbligatorio"></param>
        /// <returns></returns>
        public bool ValidaDati(bool bTipoOggettoObbligatorio)
        {
            // Any non-empty message, including exception text, makes the result false, and the
            // message is logged through GestException.
            String s = ValidaDatiMessaggio(bTipoOggettoObbligatorio);
            if (s == String.Empty)
            {
                return true;
            }
            else
            {
                Utility.ClsException.GestException(s,Utility.enumErrorType.ERRORE,"ValidaDati" );
                return false;
            }
        }
        /// <summary>
        /// Ritorna i messaggi di errore come testo normale
        /// </summary>
        /// <param name="bTipoOggettoObbligatorio"></param>
        /// <returns></returns>
        public String ValidaDatiMessaggio(bool bTipoOggettoObbligatorio)
        {
            // The checks run in a fixed order, and the first one that fails returns at once, so
            // only one message is ever produced. For example, an empty CodOggetto returns only the
            // object-code message even when Serie and Registro are also empty.
            String msg = String.Empty;
            try
            {
                if (this.AziendaBusiness == null || this.AziendaBusiness == String.Empty)
                {
                    msg = "Il nome azienda non può essere nullo.";
                    return msg;
                }
                if (this.CodOggetto == null || this.CodOggetto == String.Empty)
                {
                    msg += "codice oggetto non può essere nulla.";
                    return msg;
                }
                // TipologiaOggetto is checked only when the caller asks for it, so an object
                // without a type can pass validation.
                if (bTipoOggettoObbligatorio)
                {
                    if (this.TipologiaOggetto == null || this.TipologiaOggetto == String.Empty)
                    {
                        msg += "tipologia oggetto non può essere nullo.";
                        return msg;
                    }
                }
                if (!this.CodCategoria.HasValue)
                {
                    msg += "La categoria non può essere nulla.";
                    return msg;
                }
                // Only zero is refused; a negative field code passes.
                if (this.CodiceCampoBed == 0)
                {
                    msg += "Il campo della categoria non può essere zero.";
                    return msg;
                }
                if (this.NomeCampoBus == null || this.NomeCampoBus == String.Empty)
                {
                    msg += "Il nome campo bus non può essere nullo.";
                    return msg;
                }
                if (this.Serie == null || this.Serie == String.Empty)
                {
                    msg += "Il nome campo serie non può essere nullo.";
                    return msg;
                }
                if (this.Registro == null || this.Registro == String.Empty)
                {
                    msg += "Il nome campo registro non può essere nullo.";
                    return msg;
                }
                // No check has failed at this point, so msg is still empty and the method returns
                // an empty string.
                msg += msg;
                return msg;
            }
            catch (Exception ex)
            {
                // An exception is returned as its text, which ValidaDati then treats as a failure.
                return ex.ToString();
            }

        }

        #endregion
        #region clsLink_CampiOggetto_CampiCategoria_Collection
        [Serializable]
        public class clsDIFF_Link_CampiOggetto_CampiCategoria_Collection : List<clsDIFF_Link_CampiOggetto_CampiCategoria>
        {
            int _totaleRighePerPaginazione;
            public clsDIFF_Link_CampiOggetto_CampiCategoria_Collection()
            { }
            /// <summary>
            /// GetByAziendaBusCodOggetto does not set this, so it stays 0 unless a caller assigns
            /// it.
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        #endregion
    }
}

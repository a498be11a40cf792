/*
 * Maps one detail line of an FE mapping: for a mapping header, a category and a category field
 * number, it gives the FE field code that feeds it. Instances convert to and from
 * Model.DB.FE_Mappature_Dettaglio records through ValorizzaRecord and ValorizzaClasseByDB, and the
 * static readers return single items or collections. The static Salva checks each mapped line's
 * category field type against the FE import field type. It then hands all accepted records to the
 * model in one call, together with the category and a version string.
 */
using Lanveren.Model.DB;
using System;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class Cls_FE_Mappature_Dettaglio : Cls_Base
    {
        int _FE_Mappatura_Testata_ID;
        int _CodiceCategoria;
        int _FE_Codice_Campo;
        int _NumCampoCategoria;

        private const string NomeClasse = "Cls_FE_Mappature_Dettaglio";

        #region Property

        public int FE_Mappatura_Testata_ID
        {
            get { return _FE_Mappatura_Testata_ID; }
            set { _FE_Mappatura_Testata_ID = value; }
        }

        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        public int FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set { _FE_Codice_Campo = value; }
        }

        public int NumCampoCategoria
        {
            get { return _NumCampoCategoria; }
            set { _NumCampoCategoria = value; }
        }

        /// <summary>
        /// Separate from NumCampoCategoria: these two travel through the record's Tmp fields, and
        /// Salva uses this lower-case number to look up the category field for the type check.
        /// </summary>
        public int numCampoCategoria { get; set; }
        public string nomeCampoCategoria { get; set; }

        #endregion Property

        #region Constructors

        public Cls_FE_Mappature_Dettaglio()
            : base()
        {
        }

        public Cls_FE_Mappature_Dettaglio(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion

        #region Metodi

        /// <summary>
        /// Builds a record from the current values, both Tmp fields included, on every CRUD call.
        /// </summary>
        private Model.DB.FE_Mappature_Dettaglio ValorizzaRecord()
        {

            return new Lanveren.Model.DB.FE_Mappature_Dettaglio()
            {
                CodiceCategoria = CodiceCategoria,
                FE_Mappatura_Testata_ID = _FE_Mappatura_Testata_ID,
                FE_Codice_Campo = FE_Codice_Campo,
                NumCampoCategoria = NumCampoCategoria,
                nomeCampoCategoriaTmp = nomeCampoCategoria,
                numCampoCategoriaTmp = numCampoCategoria

            };

        }

        /// <summary>
        /// Key columns that are null leave the default 0; the Tmp values are copied as they are.
        /// </summary>
        private static Cls_FE_Mappature_Dettaglio ValorizzaClasseByDB(Lanveren.Model.DB.FE_Mappature_Dettaglio objDb)
        {

            Cls_FE_Mappature_Dettaglio objCls = new Cls_FE_Mappature_Dettaglio();

            if (objDb.CodiceCategoria.HasValue == true)
            {
                objCls.CodiceCategoria = objDb.CodiceCategoria.Value;
            }
            if (objDb.FE_Mappatura_Testata_ID.HasValue == true)
            {
                objCls.FE_Mappatura_Testata_ID = objDb.FE_Mappatura_Testata_ID.Value;
            }
            if (objDb.FE_Codice_Campo.HasValue == true)
            {
                objCls.FE_Codice_Campo = objDb.FE_Codice_Campo.Value;
            }
            if (objDb.NumCampoCategoria.HasValue == true)
            {
                objCls.NumCampoCategoria = objDb.NumCampoCategoria.Value;
            }
            objCls.nomeCampoCategoria = objDb.nomeCampoCategoriaTmp;
            objCls.numCampoCategoria = objDb.numCampoCategoriaTmp;
            return objCls;


        }

        #region CRUD
        /// <summary>
        /// A return of -1 from the record's Insert counts as failure, like an exception. Messages
        /// are appended to strError, not assigned, so one string can gather errors from several
        /// calls.
        /// </summary>
        public bool Insert(ref string strError)
        {
            bool esito;
            try
            {
                if (ValorizzaRecord().Insert() == -1)
                {
                    strError += "Errore nel salvataggio dei dati . ";
                    esito = false;
                }
                else
                {
                    esito = true;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati . " + "Err: " + ex.Message;
                esito = false;
            }
            return esito;

        }

        /// <summary>
        /// Appends to strError like Insert, so earlier messages in the same string are kept.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati. " + "Err: " + ex.Message;
                return false;
            }

        }
        /// <summary>
        /// err is set to empty before the delete, so the out parameter is assigned on every path;
        /// bDeleteFile is not read in this body.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            try
            {
                err = "";
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }




        #endregion CRUD

        #region SELECT
        /// <summary>
        /// Looks up by header ID, category code and field number; returns null both when nothing is
        /// found and after a logged exception.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio GetByPk(int idTestata, int codiceCategoria, int NumCampoCategoria)
        {
            try
            {
                Model.DB.FE_Mappature_Dettaglio objDB = Model.DB.FE_Mappature_Dettaglio.GetByPk(idTestata, codiceCategoria, NumCampoCategoria);
                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// A null model result gives an empty collection, an exception gives null after logging.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio_Collection GetAllCollection()
        {
            try
            {
                Model.DB.FE_Mappature_Dettaglio_Collection objDB_Collection = Model.DB.FE_Mappature_Dettaglio.GetAllCollection();

                Cls_FE_Mappature_Dettaglio_Collection objCls_Collection = new Cls_FE_Mappature_Dettaglio_Collection();

                if (objDB_Collection != null)
                {
                    foreach (Lanveren.Model.DB.FE_Mappature_Dettaglio objDB_Collection_Item in objDB_Collection)
                    {

                        objCls_Collection.Add(ValorizzaClasseByDB(objDB_Collection_Item));
                    }


                }
                return objCls_Collection;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Converts every record the model returns for the category; null handling is the same as
        /// in GetAllCollection.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio_Collection GetCampiCategoriaFEDettagli(int par_Codicecategoria)
        {
            try
            {
                Model.DB.FE_Mappature_Dettaglio_Collection objDB_Collection = Model.DB.FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli(par_Codicecategoria);

                Cls_FE_Mappature_Dettaglio_Collection objCls_Collection = new Cls_FE_Mappature_Dettaglio_Collection();

                if (objDB_Collection != null)
                {
                    foreach (Lanveren.Model.DB.FE_Mappature_Dettaglio objDB_Collection_Item in objDB_Collection)
                    {

                        objCls_Collection.Add(ValorizzaClasseByDB(objDB_Collection_Item));
                    }


                }
                return objCls_Collection;
            }
            catch (Exception ex)
            {
                Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                return null;
            }
        }

        /// <summary>
        /// Lines with FE_Codice_Campo 0 or less are left out of the saved list. For each other
        /// line, the category field's Tipo and the import field's TipoCampo are compared trimmed
        /// and lower-cased, e.g. "Testo " equals "testo". The first mismatch returns false with a
        /// message, before anything is saved.
        /// </summary>
        public static bool Salva(Cls_FE_Mappature_Dettaglio_Collection listaDettaglio, int codiceCategoria, string Versione, out string errore)
        {

            try
            {
                errore = "";
                // verifico che il campo abbia stesso tipo osualmente tipo TESTO

                FE_Mappature_Dettaglio_Collection listaDbDettagli = new FE_Mappature_Dettaglio_Collection();
                if (listaDettaglio != null)
                {
                    foreach (var dettaglio in listaDettaglio)
                    {
                        if (dettaglio.FE_Codice_Campo > 0)
                        {
                            ClsStrutturaProspettive categoriaStrut = ClsStrutturaProspettive.GetByCodiceNumCampo(codiceCategoria, dettaglio.numCampoCategoria);

                            Cls_FE_Campi_Import cmpImport = Cls_FE_Campi_Import.GetByPk(dettaglio.FE_Codice_Campo);
                            // When either lookup returns null the type check is skipped and the
                            // line is still saved.
                            if (categoriaStrut != null && cmpImport != null)
                                if (categoriaStrut.Tipo.ToLower().Trim() != cmpImport.TipoCampo.ToLower().Trim())
                                {
                                    errore = "Tipo dato categoria: '" + dettaglio.nomeCampoCategoria + "' non conforme al campo '" + cmpImport.Descizione + "'";
                                    return false;
                                }

                            // Overwrites CodiceCategoria on the caller's object before converting
                            // it, so every saved record carries the category passed in.
                            dettaglio.CodiceCategoria = codiceCategoria;
                            listaDbDettagli.Add(dettaglio.ValorizzaRecord());
                        }

                    }
                }
                // Runs even when listaDettaglio is null or has no mapped lines, so the model then
                // receives an empty list for this category and version.
                Model.DB.FE_Mappature_Dettaglio.Salva(listaDbDettagli, codiceCategoria, Versione);

                return true;
            }
            catch
            (Exception e)
            {
                errore = e.ToString();
                return false;
            }
        }


        #endregion SELECT

        #endregion Metodi
    }


    #region Collection
    /// <summary>
    /// List of detail lines returned by the readers and taken by Salva; TotaleRighePerPaginazione
    /// is only stored here.
    /// </summary>
    [Serializable]
    public class Cls_FE_Mappature_Dettaglio_Collection : List<Cls_FE_Mappature_Dettaglio>
    {
        int _totaleRighePerPaginazione;
        public Cls_FE_Mappature_Dettaglio_Collection() : base() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }


    #endregion
}

/*
 * Holds one category's link to a document type: a document-type header, an optional grouping
 * class, and a list of rows that pair each category field with a document-type field.
 * ValorizzaClasseAssCategoriaTipoDocumentoByCodice fills all three from the database by category
 * code. EliminaAssociazioniEsistenti clears the document-type side of every row but keeps the
 * rows. GetOggettiDB turns the object back into an AS_Categorie record and AS_CampiCategorie
 * records. Errors are logged through ClsException.GestException and become a false return instead
 * of being rethrown.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsAssCategoriaTipoDocumento : Cls_Base
    {
        #region Costanti

        private const string NomeClasse = "ClsAssCategoriaTipoDocumento";
        public static object senderStatico;

        #endregion Costanti

        #region Attributi

        private TestaTipoDocumento _testaAssociazione;
        /// <summary>
        /// Not set by the constructor, so it stays null until it is loaded or assigned; the methods
        /// below check for null before they iterate.
        /// </summary>
        private List<CorpoAssCategoriaTipoDocumento> _corpoAssociazione;
        private ClsClassiRaggruppamento _classeRaggruppamento;

        #endregion Attributi

        #region Costruttori

        public ClsAssCategoriaTipoDocumento(object senderPerGestore)
            : base(senderPerGestore)
        {
            // Gives the header and grouping properties empty objects before any load, so they are
            // not null; the row list is still null at this point.
            _classeRaggruppamento = new ClsClassiRaggruppamento(senderPerGestore);
            _testaAssociazione = new TestaTipoDocumento(senderPerGestore);
        }

        #endregion Costruttori

        #region Properties

        /// <summary>
        /// testa associazione
        /// </summary>
        public TestaTipoDocumento TestaAssociazione
        {
            get
            {
                return _testaAssociazione;
            }
            set
            {
                _testaAssociazione = value;
            }
        }
        /// <summary>
        /// corpo associazione
        /// </summary>
        public List<CorpoAssCategoriaTipoDocumento> CorpoAssociazione
        {
            get
            {
                return _corpoAssociazione;
            }
            set
            {
                _corpoAssociazione = value;
            }
        }

        /// <summary>
        /// oggetto classe raggruppamento per l'associazione tra categoria e tipo documento
        /// </summary>
        public ClsClassiRaggruppamento ClasseRaggruppamento
        {
            get
            {
                return _classeRaggruppamento;
            }
            set
            {
                _classeRaggruppamento = value;
            }
        }
        #endregion Properties

        #region Metodi

        /// <summary>
        /// metodo che pulisce gli attributi del tipo documento nell'associazione tra campo categoria e campo tipo documento
        /// </summary>
        public bool EliminaAssociazioniEsistenti()
        {
            try
            {
                // A null list means there is nothing to clear, and the method still returns true.
                if (CorpoAssociazione != null)
                {
                    foreach (CorpoAssCategoriaTipoDocumento item in CorpoAssociazione)
                    {
                        // Only the TP* members are reset, so each category field keeps its own
                        // definition and only loses its link to a document-type field. Codes
                        // become null, flags become false and texts become empty strings.
                        item.TPCampoControlloProgrLottoPrecedenti = false;
                        item.TPCampoRottura = false;
                        item.TPCodCampoTipoDocumento = null;
                        item.TPCodiceMetadatoPostel = string.Empty;
                        item.TPCodTipoDocumento = null;
                        item.TPDataFineValiditaDocumenti = false;
                        item.TPDataInizioValiditaDocumenti = false;
                        item.TPDescrizione = string.Empty;
                        item.TPLunghezza = null;
                        item.TPObbligatorio = false;
                        item.TPProgressivoDataA = false;
                        item.TPProgressivoDataDa = false;
                        item.TPProgressivoNumerico = false;
                        item.TPTipo = string.Empty;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaAssociazioniEsistenti");
                return false;
            }
        }

        public bool ValorizzaClasseAssCategoriaTipoDocumentoByCodice(int iCodiceCategoria)
        {
            try
            {
                // A code of zero is treated as missing: the error is logged and false is returned,
                // and the current state is left untouched.
                if (iCodiceCategoria == 0)
                {
                    ClsException.GestException("Codice categoria nullo.", enumErrorType.ERRORE, "ValorizzaClasseAssCategoriaTipoDocumentoByCodice");
                    return false;
                }

                Lanveren.Model.DB.AS_Categorie oggAsCategoria = Lanveren.Model.DB.AS_Categorie.GetByPk(iCodiceCategoria);
                if (oggAsCategoria != null)
                {
                    // The header is chosen by the category's document type, not by any value
                    // passed in.
                    _testaAssociazione = TestaTipoDocumento.GetByPk(oggAsCategoria.CodTipoDocumento);

                    _classeRaggruppamento = ClsClassiRaggruppamento.GetByPk(oggAsCategoria.CodClasseRaggruppamento);
                    // The loaded objects are pointed back at this association as their sender.
                    _testaAssociazione.senderPerGestore = this;
                    // A category may have no grouping class, so GetByPk can give null here and the
                    // sender is only set when an object came back.
                    if (ClasseRaggruppamento != null)
                    {
                        _classeRaggruppamento.senderPerGestore = this;
                    }

                    // Rows are loaded for this category and its own document type. A null
                    // document-type code reaches GetByPk as 0 through Convert.ToInt32.
                    _corpoAssociazione = CorpoAssCategoriaTipoDocumento.GetByPk(iCodiceCategoria, Convert.ToInt32(oggAsCategoria.CodTipoDocumento));

                    return true;
                }
                else
                {
                    // When the category is not found, the header and grouping are replaced with
                    // empty objects and false is returned; the row list keeps whatever it held
                    // before.
                    _testaAssociazione = new TestaTipoDocumento(senderPerGestore);
                    _classeRaggruppamento = new ClsClassiRaggruppamento(senderPerGestore);
                    return false;
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaClasseAssCategoriaTipoDocumentoByCodice");
                return false;
            }
        }

        /// <summary>
        /// metodo che valorizza ggetto di tipo AS_Categoria e lista di oggetti di tipo AS_CampiCategoria
        /// </summary>
        public static void GetOggettiDB(int iCodiceCategoria, ClsAssCategoriaTipoDocumento clsAssCategoriaTipoDocumento
            , out Lanveren.Model.DB.AS_Categorie associazioneCategoria
            , out List<Lanveren.Model.DB.AS_CampiCategorie> lstAssociazioneCampiCategoria)
        {
            // Builds a new record instead of changing a loaded one. The category code comes from
            // the argument, not from the object's rows.
            associazioneCategoria = new Lanveren.Model.DB.AS_Categorie();
            associazioneCategoria.CodCategoria = iCodiceCategoria;
            associazioneCategoria.CodTipoDocumento = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice;
            // If there is no grouping class, CodClasseRaggruppamento keeps the default of the new
            // record.
            if (clsAssCategoriaTipoDocumento.ClasseRaggruppamento != null)
            {
                associazioneCategoria.CodClasseRaggruppamento = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;
            }

            // The list is never null, and it is empty when the object has no rows. Each row gives
            // one record that carries only the category field number, the linked document-type
            // field code and the category code.
            lstAssociazioneCampiCategoria = new List<Lanveren.Model.DB.AS_CampiCategorie>();
            if (clsAssCategoriaTipoDocumento.CorpoAssociazione != null)
            {
                foreach (CorpoAssCategoriaTipoDocumento item in clsAssCategoriaTipoDocumento.CorpoAssociazione)
                {
                    Lanveren.Model.DB.AS_CampiCategorie campo = new Lanveren.Model.DB.AS_CampiCategorie();
                    campo.CodCampoCategoria = item.CatNumCampo;
                    campo.CodCampoTipoDocumento = item.TPCodCampoTipoDocumento;
                    campo.CodCategoria = item.CatCodCategoria;
                    lstAssociazioneCampiCategoria.Add(campo);
                }
            }
        }

        #endregion Metodi
    }
}

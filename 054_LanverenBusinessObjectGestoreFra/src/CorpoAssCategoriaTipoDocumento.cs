/*
 * Holds one row of a category-to-document-type link. The Cat* members copy a category field's
 * definition, and the TP* members copy the document-type field it is linked to. GetByPk builds the
 * rows for a category and document type: for each category field it checks the category's document
 * type, finds the link in AS_CampiCategorie, then reads the document-type field. Only fields whose
 * whole chain resolves are kept. AggiungiCorpoByCorpoCategoria marks a list of CorpoCategoria
 * items as user-added fields. Failures are logged through ClsException.GestException and give null
 * or false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class CorpoAssCategoriaTipoDocumento : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "CorpoAssCategoriaTipoDocumento";

        public static object senderStatico;
        #endregion Costanti

        #region Attributi
        /// <summary>
        /// The cat* fields copy one CorpoCategoria item and are filled in GetByPk.
        /// </summary>
        private int? catCodcategoria;
        /// <summary>
        /// The field number inside the category. GetByPk uses it with the category code to find the
        /// link, and ClsAssCategoriaTipoDocumento.GetOggettiDB saves it as CodCampoCategoria.
        /// </summary>
        private int? catNumCampo;
        private int? catPosizione;
        private int? catCodTabella;
        private int? catCodCampo;
        private int? catCodGruppo;
        private string catNome;
        private string catTipo;
        private System.Int16? catLunghezza;
        private bool catChiavePrimaria;
        private string catValDefault;
        private bool catCampoAggiuntivo;
        private string catDescrizione;
        private bool catUnivoco;
        private bool catObbligatorio;
        private bool catVisibile;
        private bool catCampoDiSistema;
        private string catMetadato;
        private string catTabellaBaseProvenienza;
        private bool catNascondiAdUtente;

        /// <summary>
        /// The _tp* fields copy the linked CorpoTipoDocumento.
        /// ClsAssCategoriaTipoDocumento.EliminaAssociazioniEsistenti resets all of them to null,
        /// false or an empty string.
        /// </summary>
        private int? _tpCodTipoDocumento;
        /// <summary>
        /// Backs TPCodCampoTipoDocumento. It is taken from the AS_CampiCategorie link record, not
        /// from the document-type field itself.
        /// </summary>
        private int? _tpCodCampo;
        private string _tpDescrizione;
        private string _tpTipo;
        private System.Int16? _tpLunghezza;
        private bool _tpProgressivoNumerico;
        private bool _tpProgressivoDataDa;
        private bool _tpProgressivoDataA;
        private bool _tpCampoRottura;
        private bool _tpObbligatorio;
        private bool _tpCampoControlloProgrLottoPrecedenti;
        private string _tpCodiceMetadatoPostel;
        private bool _tpDataInizioValiditaDocumenti;
        private bool _tpDataFineValiditaDocumenti;

        #endregion Attributi

        #region Costruttori

        /// <summary>
        /// GetByPk builds rows through this constructor with a null sender.
        /// </summary>
        public CorpoAssCategoriaTipoDocumento(object sender)
            : base(sender)
        {
            senderPerGestore = sender;
        }

        #endregion Costruttori

        #region Properties
        /// <summary>
        /// ass categoria campi - campo codcategoria
        /// </summary>
        public int? CatCodCategoria
        {
            get { return catCodcategoria; }
            set { catCodcategoria = value; }
        }

        /// <summary>
        /// ass categoria campi - campo codcampocategoria
        /// </summary>
        public int? CatNumCampo
        {
            get { return catNumCampo; }
            set { catNumCampo = value; }
        }

        /// <summary>
        /// posizione
        /// </summary>
        public int? CatPosizione
        {
            get { return catPosizione; }
            set { catPosizione = value; }
        }
        /// <summary>
        /// campi - campo codtabella
        /// </summary>
        public int? CatCodTabella
        {
            get { return catCodTabella; }
            set { catCodTabella = value; }
        }
        /// <summary>
        /// campi - codcampo
        /// </summary>
        public int? CatCodCampo
        {
            get { return catCodCampo; }
            set { catCodCampo = value; }
        }

        /// <summary>
        /// campi - codgruppo
        /// </summary>
        public int? CatCodGruppo
        {
            get { return catCodGruppo; }
            set { catCodGruppo = value; }
        }

        /// <summary>
        /// campi - campo nome
        /// </summary>
        public string CatNome
        {
            get { return catNome; }
            set { catNome = value; }
        }

        /// <summary>
        /// campi - campo tipo
        /// </summary>
        public string CatTipo
        {
            get { return catTipo; }
            set { catTipo = value; }
        }
        /// <summary>
        /// campi - campo lunghezza
        /// </summary>
        public System.Int16? CatLunghezza
        {
            get { return catLunghezza; }
            set { catLunghezza = value; }
        }
        /// <summary>
        /// campi - campo chiave primaria
        /// </summary>
        public bool CatChiavePrimaria
        {
            get { return catChiavePrimaria; }
            set { catChiavePrimaria = value; }
        }
        /// <summary>
        /// campi - campo val default
        /// </summary>
        public string CatValDefault
        {
            get { return catValDefault; }
            set { catValDefault = value; }
        }
        /// <summary>
        /// campi - campo campo aggiuntivo
        /// </summary>
        public bool CatCampoAggiuntivo
        {
            get { return catCampoAggiuntivo; }
            set { catCampoAggiuntivo = value; }
        }
        /// <summary>
        /// campi - campo descrizione
        /// </summary>
        public string CatDescrizione
        {
            get { return catDescrizione; }
            set { catDescrizione = value; }
        }
        /// <summary>
        /// campi - campo univoco
        /// </summary>
        public bool CatUnivoco
        {
            get { return catUnivoco; }
            set { catUnivoco = value; }
        }
        /// <summary>
        /// campi - campo obbligatorio
        /// </summary>
        public bool CatObbligatorio
        {
            get { return catObbligatorio; }
            set { catObbligatorio = value; }
        }
        /// <summary>
        /// campi - campo visibile
        /// </summary>
        public bool CatVisibile
        {
            get { return catVisibile; }
            set { catVisibile = value; }
        }
        /// <summary>
        /// campi - campo campo di sistema
        /// </summary>
        public bool CatCampoDiSistema
        {
            get { return catCampoDiSistema; }
            set { catCampoDiSistema = value; }
        }
        /// <summary>
        /// campi - campo metadato
        /// </summary>
        public string CatMetadato
        {
            get { return catMetadato; }
            set { catMetadato = value; }
        }
        /// <summary>
        /// campi - campo tabellabaseprovenienza
        /// </summary>
        public string CatTabellaBaseProvenienza
        {
            get { return catTabellaBaseProvenienza; }
            set { catTabellaBaseProvenienza = value; }
        }
        /// <summary>
        /// campi - campo nascondiadutente
        /// </summary>
        public bool CatNascondiAdUtente
        {
            get { return catNascondiAdUtente; }
            set { catNascondiAdUtente = value; }
        }

        public int? TPCodTipoDocumento
        {
            get
            {
                return _tpCodTipoDocumento;
            }
            set
            {
                _tpCodTipoDocumento = value;
            }
        }
        /// <summary>
        /// This is the link value that GetOggettiDB writes back as CodCampoTipoDocumento. It is
        /// null once EliminaAssociazioniEsistenti has cleared the row.
        /// </summary>
        public int? TPCodCampoTipoDocumento
        {
            get
            {
                return _tpCodCampo;
            }
            set
            {
                _tpCodCampo = value;
            }
        }
        public string TPDescrizione
        {
            get
            {
                return _tpDescrizione;
            }
            set
            {
                _tpDescrizione = value;
            }
        }
        public string TPTipo
        {
            get
            {
                return _tpTipo;
            }
            set
            {
                _tpTipo = value;
            }
        }
        /// <summary>
        /// A nullable Int16 like CatLunghezza; GetByPk copies it from CorpoTipoDocumento.Lunghezza.
        /// </summary>
        public Int16? TPLunghezza
        {
            get
            {
                return _tpLunghezza;
            }
            set
            {
                _tpLunghezza = value;
            }
        }
        /// <summary>
        /// This and the other TP* flags below are copied one-to-one from the CorpoTipoDocumento of
        /// the same name in GetByPk, and EliminaAssociazioniEsistenti resets them to false.
        /// </summary>
        public bool TPProgressivoNumerico
        {
            get
            {
                return _tpProgressivoNumerico;
            }
            set
            {
                _tpProgressivoNumerico = value;
            }
        }
        public bool TPProgressivoDataDa
        {
            get
            {
                return _tpProgressivoDataDa;
            }
            set
            {
                _tpProgressivoDataDa = value;
            }
        }
        public bool TPProgressivoDataA
        {
            get
            {
                return _tpProgressivoDataA;
            }
            set
            {
                _tpProgressivoDataA = value;
            }
        }
        public bool TPCampoRottura
        {
            get
            {
                return _tpCampoRottura;
            }
            set
            {
                _tpCampoRottura = value;
            }
        }
        public bool TPObbligatorio
        {
            get
            {
                return _tpObbligatorio;
            }
            set
            {
                _tpObbligatorio = value;
            }
        }
        public bool TPCampoControlloProgrLottoPrecedenti
        {
            get
            {
                return _tpCampoControlloProgrLottoPrecedenti;
            }
            set
            {
                _tpCampoControlloProgrLottoPrecedenti = value;
            }
        }
        /// <summary>
        /// Reset to an empty string, not null, by EliminaAssociazioniEsistenti.
        /// </summary>
        public string TPCodiceMetadatoPostel
        {
            get
            {
                return _tpCodiceMetadatoPostel;
            }
            set
            {
                _tpCodiceMetadatoPostel = value;
            }
        }
        public bool TPDataInizioValiditaDocumenti
        {
            get
            {
                return _tpDataInizioValiditaDocumenti;
            }
            set
            {
                _tpDataInizioValiditaDocumenti = value;
            }
        }
        public bool TPDataFineValiditaDocumenti
        {
            get
            {
                return _tpDataFineValiditaDocumenti;
            }
            set
            {
                _tpDataFineValiditaDocumenti = value;
            }
        }
        #endregion Properties

        #region Metodi

        /// <summary>
        /// metodo che valorizza collection per associazione tra categoria e tipo documento, facendo le opportune verifiche
        /// </summary>
        public static List<CorpoAssCategoriaTipoDocumento> GetByPk(int iCodiceCategoria, int iTipoDocumento)
        {
            try
            {
                // Loads every field of the category. Each field is then filtered, so the result
                // can be shorter than this list.
                List<CorpoCategoria> lstCorpoCategoria = CorpoCategoria.GetByCodice(iCodiceCategoria).ToList();
                List<CorpoAssCategoriaTipoDocumento> lstCorpoAssociazione = new List<CorpoAssCategoriaTipoDocumento>();

                foreach (CorpoCategoria item in lstCorpoCategoria)
                {
                    // Rows get a null sender, not senderStatico.
                    CorpoAssCategoriaTipoDocumento corpoAssCategoria = new CorpoAssCategoriaTipoDocumento(null);
                    // The Cat* members are filled before the link checks, but the row is returned
                    // only if every check below succeeds.
                    corpoAssCategoria.CatCampoAggiuntivo = item.CampoAggiuntivo;
                    corpoAssCategoria.CatCampoDiSistema = item.CampoDiSistema;
                    corpoAssCategoria.CatChiavePrimaria = item.ChiavePrimaria;
                    corpoAssCategoria.CatCodCampo = item.CodCampo;
                    corpoAssCategoria.CatCodCategoria = item.CodCategoria;
                    corpoAssCategoria.CatCodGruppo = item.CodGruppo;
                    corpoAssCategoria.CatCodTabella = item.CodTabella;
                    corpoAssCategoria.CatDescrizione = item.Descrizione;
                    corpoAssCategoria.CatLunghezza = item.Lunghezza;
                    corpoAssCategoria.CatMetadato = item.Metadato;
                    corpoAssCategoria.CatNascondiAdUtente = item.NascondiAdUtente;
                    corpoAssCategoria.CatNome = item.Nome;
                    corpoAssCategoria.CatNumCampo = item.NumCampo;
                    corpoAssCategoria.CatObbligatorio = item.Obbligatorio;
                    corpoAssCategoria.CatPosizione = item.Posizione;
                    corpoAssCategoria.CatTipo = item.Tipo;
                    corpoAssCategoria.CatUnivoco = item.Univoco;
                    corpoAssCategoria.CatValDefault = item.ValDefault;
                    corpoAssCategoria.CatVisibile = item.Visibile;

                    // The category record is read again for each field, using that field's own
                    // CodCategoria.
                    int? iTipoDocumentoDB = Lanveren.Model.DB.AS_Categorie.GetByPk(item.CodCategoria).CodTipoDocumento;
                    // Comparing an int? with an int is false when the value is null, so a category
                    // with no document type keeps no rows. Example: category type 5 and
                    // iTipoDocumento 7 give an empty list.
                    if (iTipoDocumentoDB == iTipoDocumento)
                    {
                        // Looks up the link for this category and field number; a field with no
                        // link is left out.
                        AS_CampiCategorie CampiCategoria = Lanveren.Model.DB.AS_CampiCategorie.GetByCategoriaNumCampo(item.CodCategoria, item.NumCampo);
                        if (CampiCategoria != null)
                        {
                            // A null linked-field code reaches CorpoTipoDocumento.GetByPk as 0
                            // through Convert.ToInt32.
                            CorpoTipoDocumento corpoTipoDoc = CorpoTipoDocumento.GetByPk(iTipoDocumento, Convert.ToInt32(CampiCategoria.CodCampoTipoDocumento));
                            if (corpoTipoDoc != null)
                            {
                                corpoAssCategoria.TPCampoControlloProgrLottoPrecedenti = corpoTipoDoc.CampoControlloProgrLottoPrecedenti;
                                corpoAssCategoria.TPCampoRottura = corpoTipoDoc.CampoRottura;
                                // Taken from the link record, unlike the other TP* values, which
                                // come from corpoTipoDoc.
                                corpoAssCategoria.TPCodCampoTipoDocumento = CampiCategoria.CodCampoTipoDocumento;
                                corpoAssCategoria.TPCodiceMetadatoPostel = corpoTipoDoc.CodiceMetadatoPostel;
                                corpoAssCategoria.TPCodTipoDocumento = corpoTipoDoc.CodTipoDocumento;
                                corpoAssCategoria.TPDataFineValiditaDocumenti = corpoTipoDoc.DataFineValiditaDocumenti;
                                corpoAssCategoria.TPDataInizioValiditaDocumenti = corpoTipoDoc.DataInizioValiditaDocumenti;
                                corpoAssCategoria.TPDescrizione = corpoTipoDoc.Descrizione;
                                corpoAssCategoria.TPLunghezza = corpoTipoDoc.Lunghezza;
                                corpoAssCategoria.TPObbligatorio = corpoTipoDoc.Obbligatorio;
                                corpoAssCategoria.TPProgressivoDataA = corpoTipoDoc.ProgressivoDataA;
                                corpoAssCategoria.TPProgressivoDataDa = corpoTipoDoc.ProgressivoDataDa;
                                corpoAssCategoria.TPProgressivoNumerico = corpoTipoDoc.ProgressivoNumerico;
                                corpoAssCategoria.TPTipo = corpoTipoDoc.Tipo;

                                // This is the only place a row is added, so category fields
                                // without a full link never appear in the returned list.
                                lstCorpoAssociazione.Add(corpoAssCategoria);
                            }
                        }
                    }
                }
                return lstCorpoAssociazione;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// metodo che valorizza il corpo dell'associazione usando la lista dei campi personalizzati
        /// </summary>
        public bool AggiungiCorpoByCorpoCategoria(List<CorpoCategoria> lstCorpoCampiPersonalizzati)
        {
            try
            {
                // Changes the items passed in, in place, and leaves this instance untouched. An
                // empty list returns true; a null list throws inside the try, is logged, and
                // returns false.
                foreach (CorpoCategoria item in lstCorpoCampiPersonalizzati)
                {
                    // Marks each item as an added field that is neither a system field nor a key,
                    // and clears its source table, field, group and base table.
                    item.CampoAggiuntivo = true;
                    item.CampoDiSistema = false;
                    item.ChiavePrimaria = false;
                    item.CodCampo = null;
                    item.CodGruppo = null;
                    item.CodTabella = null;
                    item.TabellaBaseProvenienza = string.Empty;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "AggiungiCorpoByCorpoCategoria");
                return false;
            }
        }

        #endregion Metodi
    }
}

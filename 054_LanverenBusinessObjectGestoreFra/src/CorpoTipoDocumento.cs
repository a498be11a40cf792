/*
 * Business-layer wrappers that turn rows of document-type body fields and grouping classes into
 * editable objects and write them back. CorpoTipoDocumento is loaded through static getters that
 * fetch AS_TipiDocumento_Corpo rows and map each one with GetCampiTabellaBF, which turns the
 * "S"/"N" text flags into bools. Saving builds a fresh row with ValorizzaRecordByDB and calls that
 * row's Insert, Update or Delete. ClsClassiRaggruppamento follows the same load, map and save
 * pattern with two fields, and the _Collection classes are lists that carry an extra paging count.
 * Most methods catch exceptions, pass them to ClsException.GestException and return null, 0, -1 or
 * false instead of throwing; validation and the usage checks do not catch.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework {
    /// <summary>
    /// One field of a document type's body, keyed by CodTipoDocumento plus CodCampo, with its type,
    /// length, behaviour flags and the names of external attributes and metadata it maps to.
    /// </summary>
    public class CorpoTipoDocumento : Cls_Base
    {
        private const string NomeClasse = "CorpoTipoDocumento";
        public static object senderStatico;

        /// <summary>
        /// Starts true, so a constructed instance counts as not yet stored; GetCampiTabellaBF sets
        /// it to false on every object it builds from a database row.
        /// </summary>
        private bool _IsNew = true;
        /// <summary>
        /// Together with _CodCampo this is the key that GetByPk takes and that Delete uses to find
        /// rows depending on this field.
        /// </summary>
        private int? _CodTipoDocumento;
        /// <summary>
        /// Numbered per document type; Insert overwrites it with the next free number from
        /// GetMaxCod, so values set before Insert are ignored.
        /// </summary>
        private int? _CodCampo;
        private string _Descrizione;
        private string _Tipo;
        private short? _Lunghezza;
        /// <summary>
        /// Every bool field here is stored in the row as the text "S" for true and "N" for false;
        /// the conversion happens in GetCampiTabellaBF and ValorizzaRecordByDB.
        /// </summary>
        private bool _ProgressivoNumerico;
        private bool _ProgressivoDataDa;
        private bool _ProgressivoDataA;
        private bool _CampoRottura;
        private bool _Obbligatorio;
        private bool _CampoControlloProgrLottoPrecedenti;
        private string _CodiceMetadatoPostel;
        private bool _DataInizioValiditaDocumenti;
        private bool _DataFineValiditaDocumenti;
        /// <summary>
        /// Holds the CodCampo of another field of the same document type; Delete sets it to null on
        /// the rows that GetByCodiceObbligatorieta returns for the field being removed.
        /// </summary>
        private int? _CodCampoObbligatorietaAlternativa;
        private string _AttributoDocEasy;
        private string _AttributoArancia;
        private string _AttributoConservazione;
        private bool _AmmettiSpazio;
        private string _MetadatoDocumentoInformatico;





        /// <summary>
        /// Used by the mapping initializers and by callers that build a new field before calling
        /// Insert.
        /// </summary>
        public CorpoTipoDocumento()
        { }

        /// <summary>
        /// Forwards sender to Cls_Base; the mapping methods in this class use the parameterless
        /// constructor instead.
        /// </summary>
        public CorpoTipoDocumento(object sender) : base(sender)
        { }

        #region properties
        public int? CodTipoDocumento
        {
            get
            {
                return _CodTipoDocumento;
            }
            set
            {
                _CodTipoDocumento = value;
            }
        }
        public int? CodCampo
        {
            get
            {
                return _CodCampo;
            }
            set
            {
                _CodCampo = value;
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
                _Descrizione = value;
            }
        }
        /// <summary>
        /// A type letter; ValidaRigaCorpoTipoDocumento compares it with Tipo.GetAlfanumerico() and
        /// with the letters "N" and "A".
        /// </summary>
        public string Tipo
        {
            get
            {
                return _Tipo;
            }
            set
            {
                _Tipo = value;
            }
        }
        /// <summary>
        /// Nullable; validation only limits it to 255 when the field is a break field of
        /// alphanumeric type, and a null length passes that check.
        /// </summary>
        public short? Lunghezza
        {
            get
            {
                return _Lunghezza;
            }
            set
            {
                _Lunghezza = value;
            }
        }
        public bool ProgressivoNumerico
        {
            get
            {
                return _ProgressivoNumerico;
            }
            set
            {
                _ProgressivoNumerico = value;
            }
        }
        public bool ProgressivoDataDa
        {
            get
            {
                return _ProgressivoDataDa;
            }
            set
            {
                _ProgressivoDataDa = value;
            }
        }
        public bool ProgressivoDataA
        {
            get
            {
                return _ProgressivoDataA;
            }
            set
            {
                _ProgressivoDataA = value;
            }
        }
        public bool CampoRottura
        {
            get
            {
                return _CampoRottura;
            }
            set
            {
                _CampoRottura = value;
            }
        }
        public bool Obbligatorio
        {
            get
            {
                return _Obbligatorio;
            }
            set
            {
                _Obbligatorio = value;
            }
        }
        public bool CampoControlloProgrLottoPrecedenti
        {
            get
            {
                return _CampoControlloProgrLottoPrecedenti;
            }
            set
            {
                _CampoControlloProgrLottoPrecedenti = value;
            }
        }
        /// <summary>
        /// Whatever is set here before Insert is lost, because Insert stores an empty string.
        /// </summary>
        public string CodiceMetadatoPostel
        {
            get
            {
                return _CodiceMetadatoPostel;
            }
            set
            {
                _CodiceMetadatoPostel = value;
            }
        }
        public bool DataInizioValiditaDocumenti
        {
            get
            {
                return _DataInizioValiditaDocumenti;
            }
            set
            {
                _DataInizioValiditaDocumenti = value;
            }
        }
        public bool DataFineValiditaDocumenti
        {
            get
            {
                return _DataFineValiditaDocumenti;
            }
            set
            {
                _DataFineValiditaDocumenti = value;
            }
        }
        public int? CodCampoObbligatorietaAlternativa
        {
            get
            {
                return _CodCampoObbligatorietaAlternativa;
            }
            set
            {
                _CodCampoObbligatorietaAlternativa = value;
            }
        }
        public string AttributoDocEasy
        {
            get
            {
                return _AttributoDocEasy;
            }
            set
            {
                _AttributoDocEasy = value;
            }
        }

        public string AttributoArancia
        {
            get
            {
                return _AttributoArancia;
            }
            set
            {
                _AttributoArancia = value;
            }
        }

        public string AttributoConservazione
        {
            get
            {
                return _AttributoConservazione;
            }
            set
            {
                _AttributoConservazione = value;
            }
        }

        public bool AmmettiSpazio
        {
            get
            {
                return _AmmettiSpazio;
            }
            set
            {
                _AmmettiSpazio = value;
            }
        }

        /// <summary>
        /// Not part of the stored row: ValorizzaRecordByDB does not copy it, so callers must use it
        /// to decide between Insert and Update.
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
        /// <summary>
        /// When set, validation looks up this metadata and requires its type letter to be
        /// compatible with Tipo.
        /// </summary>
        public string MetadatoDocumentoInformatico
        {
            get
            {
                return _MetadatoDocumentoInformatico;
            }
            set
            {
                _MetadatoDocumentoInformatico = value;
            }
        }
        #endregion


        /// <summary>
        /// Returns null both when no row matches the document type and conservation attribute and
        /// when the lookup fails, so a caller cannot tell the two cases apart.
        /// </summary>
        public static CorpoTipoDocumento GetByCodTipoDocumentoAttributoConservazione(object codTipoDocumento,object AttributoConservazione)
        {
            try
            {
                AS_TipiDocumento_Corpo campiTabellaDB = AS_TipiDocumento_Corpo.GetByCodiceAttributoConservazione(codTipoDocumento, AttributoConservazione);
                CorpoTipoDocumento retVal = null;
                if (campiTabellaDB != null)
                {
                    retVal = GetCampiTabellaBF(campiTabellaDB);
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodTipoDocumentoAttributoConservazione");
                return null;
            }
        }

        /// <summary>
        /// Computes the next CodCampo for a document type as the highest existing CodCampo plus
        /// one: existing codes 1, 3 and 7 give 8, and a type with no fields gives 1. On an
        /// exception it returns -1.
        /// </summary>
        private int GetMaxCod(object codTipoDocumento)
        {
            try
            {
                int retVal = 0;
                // This getter returns null on failure instead of throwing, so a failed load is
                // treated like an empty list and yields 1.
                CorpoTipoDocumento_Collection tipiDocumento = GetByCodTipoDocumento(codTipoDocumento);
                if (tipiDocumento != null)
                {
                    foreach (CorpoTipoDocumento val in tipiDocumento)
                    {
                        // A null CodCampo never wins, because the lifted comparison with null is
                        // false; the explicit null test also guards the cast below.
                        if (val.CodCampo > retVal && val.CodCampo != null)
                        {
                            retVal = (int)(val.CodCampo);
                        }
                    }
                }
                return retVal + 1;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetMaxCod");
                return -1;
            }
        }


        /// <summary>
        /// This and the three variants below only forward to the data layer; any exception is
        /// discarded without being logged and the caller receives null.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumento(object codCategoria, object codTipoDocumento)
        {
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumento(codCategoria, codTipoDocumento);
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Same contract as the previous method, using the data layer's Fenberia query.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoFenberia(object codCategoria, object codTipoDocumento)
        {
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumentoFenberia(codCategoria, codTipoDocumento);
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Same contract, using the data layer's DocEasy query.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(object codCategoria, object codTipoDocumento)
        {
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(codCategoria, codTipoDocumento);
            }
            catch
            {
                return null;
            }
        }
        /// <summary>
        /// Same contract, using the data layer's Arancia query.
        /// </summary>
        public static Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoArancia(object codCategoria, object codTipoDocumento)
        {
            try
            {
                return AS_TipiDocumento_Corpo.getElencoCampiAssociatiByCategoriaByDocumentoArancia(codCategoria, codTipoDocumento);
            }
            catch
            {
                return null;
            }
        }
      
     

        /// <summary>
        /// Returns an empty collection when the document type has no rows and null when loading
        /// fails, so callers can tell the two apart. Each row goes through GetCampiTabellaBF, so an
        /// item that fails to map is added as null.
        /// </summary>
        public static CorpoTipoDocumento_Collection GetByCodTipoDocumento(object codTipoDocumento)
        {
            try
            {
                AS_TipiDocumento_Corpo_Collection campiTabellaDB_Collection = AS_TipiDocumento_Corpo.GetByCodice(codTipoDocumento);
                CorpoTipoDocumento_Collection retVal = new CorpoTipoDocumento_Collection();
                if (campiTabellaDB_Collection != null)
                {
                    foreach (AS_TipiDocumento_Corpo campiTabellaDB in campiTabellaDB_Collection)
                    {
                        retVal.Add(GetCampiTabellaBF(campiTabellaDB));
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodTipoDocumento");
                return null;
            }
        }

        /// <summary>
        /// The data layer fills errore with its message through the ref parameter; a false result
        /// means either that the check failed or that an exception was logged here, in which case
        /// errore may be unchanged.
        /// </summary>
        public static bool ChekTipoDocumentoAndMetadatii(object codTipoDocumento,ref string errore)
        {
            try
            {
                return AS_TipiDocumento_Corpo.chekTipoDocumentoAndMetadatiObbligatori(codTipoDocumento,ref errore);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ChekTipoDocumentoAndMetadatii");
                return false;
            }
        }

        /// <summary>
        /// Same shape and return rules as GetByCodTipoDocumento, but rows come from the data
        /// layer's query that also takes subjects into account.
        /// </summary>
        public static CorpoTipoDocumento_Collection GetByCodTipoDocumentoAndSoggetti(object codTipoDocumento)
        {
            try
            {
                AS_TipiDocumento_Corpo_Collection campiTabellaDB_Collection = AS_TipiDocumento_Corpo.GetByCodTipoDocumentoAndSoggetti(codTipoDocumento);
                CorpoTipoDocumento_Collection retVal = new CorpoTipoDocumento_Collection();
                if (campiTabellaDB_Collection != null)
                {
                    foreach (AS_TipiDocumento_Corpo campiTabellaDB in campiTabellaDB_Collection)
                    {
                        retVal.Add(GetCampiTabellaBF(campiTabellaDB));
                    }
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodTipoDocumentoAndSoggetti");
                return null;
            }
        }


        /// <summary>
        /// Maps one database row into a business object. A flag becomes true only for exactly "S";
        /// null, "N", lowercase "s" or any other text give false. It returns null for a null row or
        /// when mapping throws.
        /// </summary>
        private static CorpoTipoDocumento GetCampiTabellaBF(AS_TipiDocumento_Corpo campiTabellaDB)
        {
            try
            {
                if (campiTabellaDB == null)
                {
                    return null;
                }
                CorpoTipoDocumento retVal = new CorpoTipoDocumento
                {
                    CampoControlloProgrLottoPrecedenti = (campiTabellaDB.CampoControlloProgrLottoPrecedenti == "S") ? true : false,
                    CampoRottura = (campiTabellaDB.CampoRottura == "S") ? true : false,
                    CodCampo = campiTabellaDB.CodCampo,
                    Lunghezza = campiTabellaDB.Lunghezza,
                    CodiceMetadatoPostel = campiTabellaDB.CodiceMetadatoPostel,
                    CodTipoDocumento = campiTabellaDB.CodTipoDocumento,
                    DataFineValiditaDocumenti = (campiTabellaDB.DataFineValiditaDocumenti == "S") ? true : false,
                    DataInizioValiditaDocumenti = (campiTabellaDB.DataInizioValiditaDocumenti == "S") ? true : false,
                    Descrizione = campiTabellaDB.Descrizione,
                    Obbligatorio = (campiTabellaDB.Obbligatorio == "S") ? true : false,
                    ProgressivoDataA = (campiTabellaDB.ProgressivoDataA == "S") ? true : false,
                    ProgressivoDataDa = (campiTabellaDB.ProgressivoDataDa == "S") ? true : false,
                    ProgressivoNumerico = (campiTabellaDB.ProgressivoNumerico == "S") ? true : false,
                    Tipo = campiTabellaDB.Tipo,
                    CodCampoObbligatorietaAlternativa = campiTabellaDB.CodCampoObbligatorietaAlternativa,
                    AttributoDocEasy = campiTabellaDB.AttributoDocEasy,
                    AttributoConservazione = campiTabellaDB.AttributoConservazione,
                    AttributoArancia = campiTabellaDB.AttributoArancia,
                    AmmettiSpazio = (campiTabellaDB.AmmettiSpazio == "S") ? true : false,
                    MetadatoDocumentoInformatico = campiTabellaDB.MetadatoDocumentoInformatico,
                    IsNew = false
                };
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCampiTabellaBF");
                return null;
            }
        }

        /// <summary>
        /// A missing row reaches GetCampiTabellaBF as null and comes back as null, so not found and
        /// failure both return null.
        /// </summary>
        public static CorpoTipoDocumento GetByPk(int codTipoDoc, int codCampo)
        {
            try
            {
                AS_TipiDocumento_Corpo campiTabellaDB = AS_TipiDocumento_Corpo.GetByPk(codTipoDoc, codCampo);
                return GetCampiTabellaBF(campiTabellaDB);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Runs the checks in order and stops at the first failure, which is reported through
        /// ClsException.GestException with a user-facing message before returning false.
        /// nomeColonna is always left empty. Exceptions from the metadata lookup are not caught
        /// here.
        /// </summary>
        public bool ValidaRigaCorpoTipoDocumento(out string nomeColonna)
        {
            nomeColonna = string.Empty;
            if (string.IsNullOrEmpty(this.Descrizione))
            {
                ClsException.GestException("Inserire un valore nella colonna 'Descrizione'", enumErrorType.ERRORE, "ValidaRigaCorpoTipoDocumento");
                return false;
            }
            // Only alphanumeric break fields are limited: length 300 fails and 255 passes, while a
            // non-break or non-alphanumeric field of length 300 is accepted.
            if (this.CampoRottura && this.Tipo == Utilities.Utility.Tipo.GetAlfanumerico() && this.Lunghezza > 255)
            {
                ClsException.GestException("Un campo di rottura alfanumerico può avere una lunghezza massima di 255 caratteri.", enumErrorType.ERRORE, "ValidaRigaCorpoTipoDocumento");
                return false;
            }
            // The type check runs only when a metadata name is set; an empty or null name skips it
            // entirely.
            if (!string.IsNullOrEmpty(this.MetadatoDocumentoInformatico))
            {
                // The metadata object is disposed when the block ends, after the comparison and
                // any error message have used its Tipo.
                using (ClsAS_MetadatiDocumentoInformatico MetadatoDoc = ClsAS_MetadatiDocumentoInformatico.GetByPk__ByMetadatoDocumentoInformatico(this.MetadatoDocumentoInformatico))
                {
                    // Equal type letters always pass. If they differ, a field of any type other
                    // than "N" fails, and a field of type "N" passes only when the metadata type
                    // is "A".
                    if (this.Tipo != MetadatoDoc.Tipo)
                    {
                        if (this.Tipo != "N")
                        {
                            // The type letters are turned into descriptive types only to build a
                            // readable error message.
                            Utilities.Utility.Tipo tipoCorpo = Utilities.Utility.Tipo.GetTipoGenericByLettera(this.Tipo);
                            Utilities.Utility.Tipo tipoDocumentoInformatico = Utilities.Utility.Tipo.GetTipoGenericByLettera(MetadatoDoc.Tipo);
                            ClsException.GestException("Il valore della colonna 'Metadato Documento Informatico' è di tipo " + tipoDocumentoInformatico.Descrizione + " e differisce dal tipo " + tipoCorpo.Descrizione + " del campo " + this.Descrizione, enumErrorType.ERRORE, "ValidaRigaCorpoTipoDocumento");
                            return false;
                        }
                        else
                        {
                            // In this branch the field type is "N", so a metadata type of "A" is
                            // the only mismatch that is accepted; any other letter fails.
                            if (this.Tipo == "N" && MetadatoDoc.Tipo != "A")
                            {
                                Utilities.Utility.Tipo tipoCorpo = Utilities.Utility.Tipo.GetTipoGenericByLettera(this.Tipo);
                                Utilities.Utility.Tipo tipoDocumentoInformatico = Utilities.Utility.Tipo.GetTipoGenericByLettera(MetadatoDoc.Tipo);
                                ClsException.GestException("Il valore della colonna 'Metadato Documento Informatico' è di tipo " + tipoDocumentoInformatico.Descrizione + " e differisce dal tipo " + tipoCorpo.Descrizione + " del campo " + this.Descrizione, enumErrorType.ERRORE, "ValidaRigaCorpoTipoDocumento");
                                return false;
                            }
                        }
                    }
                    
                }
            }
            return true;
        }

        /// <summary>
        /// Returns the data layer's Insert result, or 0 when an exception is logged.
        /// </summary>
        public int Insert()
        {
            try
            {
                // CodCampo must be assigned before ValorizzaRecordByDB, because that method copies
                // the current properties into the row that gets inserted.
                this.CodCampo = this.GetMaxCod(this.CodTipoDocumento);
                // Any Postel metadata code on a new field is discarded and stored as empty.
                this.CodiceMetadatoPostel = "";
                AS_TipiDocumento_Corpo campiTabellaDB = ValorizzaRecordByDB();
                return campiTabellaDB.Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        /// <summary>
        /// Writes every mapped property of this object through a freshly built row, without
        /// changing CodCampo; returns the data layer's result or 0 on error.
        /// </summary>
        public int Update()
        {
            try
            {
                AS_TipiDocumento_Corpo campiTabellaDB = ValorizzaRecordByDB();
                return campiTabellaDB.Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }

        /// <summary>
        /// Removes the field after clearing references to it, and returns the data layer's Delete
        /// result or -1 on error, unlike Insert and Update, which return 0.
        /// </summary>
        public int Delete()
        {
            try
            {
                // Clearing dependent rows runs in its own try with an empty catch, so a failure
                // there is ignored and the delete below still runs.
                try
                {
                    // Fetches the rows of this document type selected by this field's CodCampo;
                    // each one gets its alternative-obligation field set to null and is updated
                    // one at a time.
                    AS_TipiDocumento_Corpo_Collection campiTabellaDB_Collection = AS_TipiDocumento_Corpo.GetByCodiceObbligatorieta(this.CodTipoDocumento, this.CodCampo);
                    if (campiTabellaDB_Collection != null)
                    {
                        foreach (AS_TipiDocumento_Corpo item in campiTabellaDB_Collection)
                        {
                            item.CodCampoObbligatorietaAlternativa = null;
                            item.Update();
                        }
                    }
                }
                catch (Exception) { }
                // The row to delete is built from the current properties, so CodTipoDocumento and
                // CodCampo must still identify the stored field.
                AS_TipiDocumento_Corpo campiTabellaDB = ValorizzaRecordByDB();
                return campiTabellaDB.Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return -1;
            }
        }

        /// <summary>
        /// The reverse of GetCampiTabellaBF: bool flags become "S" or "N" and the other values are
        /// copied as they are. IsNew is not copied. Returns null if building the row throws.
        /// </summary>
        private AS_TipiDocumento_Corpo ValorizzaRecordByDB()
        {
            try
            {
                if (this == null)
                {
                    return null;
                }
                AS_TipiDocumento_Corpo retVal = new AS_TipiDocumento_Corpo
                {
                    CampoControlloProgrLottoPrecedenti = this.CampoControlloProgrLottoPrecedenti ? "S" : "N",
                    CampoRottura = this.CampoRottura ? "S" : "N",
                    CodCampo = this.CodCampo,
                    Lunghezza = this.Lunghezza,
                    CodiceMetadatoPostel = this.CodiceMetadatoPostel,
                    CodTipoDocumento = this.CodTipoDocumento,
                    DataFineValiditaDocumenti = this.DataFineValiditaDocumenti ? "S" : "N",
                    DataInizioValiditaDocumenti = this.DataInizioValiditaDocumenti ? "S" : "N",
                    Descrizione = this.Descrizione,
                    Obbligatorio = this.Obbligatorio ? "S" : "N",
                    ProgressivoDataA = this.ProgressivoDataA ? "S" : "N",
                    ProgressivoDataDa = this.ProgressivoDataDa ? "S" : "N",
                    ProgressivoNumerico = this.ProgressivoNumerico ? "S" : "N",
                    CodCampoObbligatorietaAlternativa = this.CodCampoObbligatorietaAlternativa,
                    AttributoDocEasy = this.AttributoDocEasy,
                    AttributoConservazione = this.AttributoConservazione,
                    AmmettiSpazio = this.AmmettiSpazio? "S" : "N",
                    AttributoArancia = this.AttributoArancia,
                    Tipo=this.Tipo,
                    MetadatoDocumentoInformatico = this.MetadatoDocumentoInformatico
                };
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }
    }

    /// <summary>
    /// A flow type made of a code and a description; both are set only through the two-argument
    /// constructor, so the parameterless one leaves them null.
    /// </summary>
    public class ClsTipologiaFlusso : Cls_Base
    {
        #region Proprieta
        public string Codice { get; }
        public string Descrizione { get; }
        #endregion

        #region Construyer
        public ClsTipologiaFlusso() { }
        public ClsTipologiaFlusso(string codice, string descrizione)
        {
            this.Codice = codice;
            this.Descrizione = descrizione;
        }
        #endregion


        public ClsTipologiaFlusso[] GetTipiFlusso()
        {
            ClsTipologiaFlusso[] retValue = { new ClsTipologiaFlusso("E", "Entrata"),
                                                  new ClsTipologiaFlusso("I", "Interno"),
                                                  new ClsTipologiaFlusso("U", "Uscita")};
            return retValue;
        }
    }

    /// <summary>
    /// A serializable list of TestaTipoDocumento that also carries a paging count.
    /// </summary>
    [Serializable()]
    public class TestaTipoDocumento_Collection : List<TestaTipoDocumento>
    {
        private int _totaleRighePerPaginazione;
        public TestaTipoDocumento_Collection() : base() { }
        #region propties
        /// <summary>
        /// Stored separately from the list's Count; adding or removing items does not change it.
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
        #endregion
    }

    /// <summary>
    /// A serializable list of CorpoTipoDocumento, the type returned by the body-field getters
    /// above, plus a paging count.
    /// </summary>
    [Serializable()]
    public class CorpoTipoDocumento_Collection : List<CorpoTipoDocumento>
    {
        private int _totaleRighePerPaginazione;
        public CorpoTipoDocumento_Collection() : base() { }
        #region propties
        /// <summary>
        /// Independent of Count; the getters above create the collection without setting it, so it
        /// stays 0 there.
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
        #endregion
    }

    /// <summary>
    /// A grouping class identified by Codice with a description, loaded from and saved to
    /// AS_ClassiRaggruppamento rows through GetDB and ValorizzaRecordFormatoFoglioByDB.
    /// </summary>
    public class ClsClassiRaggruppamento : Cls_Base
    {
        private const string NomeClasse = "ClsClassiRaggruppamento";
        public static object senderStatico;

        private string _Codice;
        private string _Descrizione;



        public ClsClassiRaggruppamento()
        { }

        public ClsClassiRaggruppamento(object sender) : base(sender)
        { }


        #region properties
        public string Codice
        {
            get
            {
                return _Codice;
            }
            set
            {
                _Codice = value;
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
                _Descrizione = value;
            }
        }
        #endregion

        /// <summary>
        /// True when the category lookup by this grouping code returns any result other than null;
        /// exceptions from the lookup are not caught.
        /// </summary>
        public bool IsInCategoria()
        {
            if (AS_Categorie.GetByCodClasseRaggruppamento(this.Codice) != null)
                return true;
            return false;
        }

        /// <summary>
        /// Delegates to the lot header check for this grouping code, without exception handling.
        /// </summary>
        public bool IsInLotto()
        {
            return AS_Lotti_Testata.bCodClasseRaggruppamentoUtilizzato(this.Codice);
        }


        /// <summary>
        /// Returns true whenever the lookup ran, even with no match; the result goes out through
        /// the ref parameter as the first matching row, or null when nothing matches. False means
        /// an exception was logged, and in that case the ref value may be left as the caller passed
        /// it.
        /// </summary>
        public static bool GetByDescrizione(string Descrizione, ref ClsClassiRaggruppamento classeRaggruppamento)
        {
            try
            {
                AS_ClassiRaggruppamento_Collection classeRaggruppamenti = AS_ClassiRaggruppamento.GetByDescrizione(Descrizione);
                    // Reset first so that a previous value in the caller's variable never survives
                    // an empty or null result.
                    classeRaggruppamento = null;
                    if (classeRaggruppamenti != null)
                    {
                        if (classeRaggruppamenti.Count > 0)
                        {
                            classeRaggruppamento = GetDB(classeRaggruppamenti[0]);
                        }
                    }
                    else
                    {
                        classeRaggruppamento = null;
                    }
                    return true; 
                
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDescrizione");
                return false;
            }
        }


        /// <summary>
        /// Returns null both when no row has this code and when the lookup fails.
        /// </summary>
        public static ClsClassiRaggruppamento GetByPk(object codice)
        {
            try
            {
                AS_ClassiRaggruppamento campiTabellaDB = AS_ClassiRaggruppamento.GetByPk(codice);
                if (campiTabellaDB != null)
                {
                    return GetDB(campiTabellaDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Insert, Update and Delete all send a row built from the current Codice and Descrizione
        /// and return the data layer's result, or 0 when an exception is logged.
        /// </summary>
        public int Insert()
        {
            try
            {
                AS_ClassiRaggruppamento campiTabellaDB = ValorizzaRecordFormatoFoglioByDB();
                return campiTabellaDB.Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }

        public int Update()
        {
            try
            {
                AS_ClassiRaggruppamento campiTabellaDB = ValorizzaRecordFormatoFoglioByDB();
                return campiTabellaDB.Update();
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
                AS_ClassiRaggruppamento campiTabellaDB = ValorizzaRecordFormatoFoglioByDB();
                return campiTabellaDB.Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        /// <summary>
        /// Copies the two properties into a new database row; this is the only mapping used for
        /// saving grouping classes.
        /// </summary>
        private AS_ClassiRaggruppamento ValorizzaRecordFormatoFoglioByDB()
        {
            try
            {
                AS_ClassiRaggruppamento retVal = new AS_ClassiRaggruppamento
                {
                    Descrizione = this.Descrizione,
                    Codice = this.Codice
                };
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordFormatoFoglioByDB");
                return null;
            }
        }

        /// <summary>
        /// Loads every grouping class. There is no null check on the data-layer result, so a null
        /// collection makes the foreach throw, and the error is logged and null returned.
        /// </summary>
        public static ClsClassiRaggruppamento_Collection GetAllCollection()
        {
            try
            {
                AS_ClassiRaggruppamento_Collection campiTabellaDB_Collection = AS_ClassiRaggruppamento.GetAllCollection();
                ClsClassiRaggruppamento_Collection retVal = new ClsClassiRaggruppamento_Collection();
                foreach (AS_ClassiRaggruppamento campiTabellaDB in campiTabellaDB_Collection)
                {
                    retVal.Add(GetDB(campiTabellaDB));
                }
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }



        /// <summary>
        /// Builds a business object from a row; a null row throws inside the try, so the error is
        /// logged and null is returned.
        /// </summary>
        private static ClsClassiRaggruppamento GetDB(AS_ClassiRaggruppamento t)
        {
            try
            {
                ClsClassiRaggruppamento retVal = new ClsClassiRaggruppamento
                {
                    Codice = t.Codice,
                    Descrizione = t.Descrizione

                };
                return retVal;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }

    }



    /// <summary>
    /// A serializable list of grouping classes, returned by GetAllCollection, with a paging count
    /// kept apart from Count.
    /// </summary>
    [Serializable()]
    public class ClsClassiRaggruppamento_Collection : List<ClsClassiRaggruppamento>
    {
        private int _totaleRighePerPaginazione;
        public ClsClassiRaggruppamento_Collection() : base() { }

        #region propties
        /// <summary>
        /// Not set by GetAllCollection, so it reads 0 unless a caller assigns it.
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
        #endregion
    }
}

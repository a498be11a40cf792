/*
 * Maps FE_TipoDocumento rows, which tie an electronic invoice document code and series to a
 * category, DocEasy folder and numbered document fields, to ClsFE_TipoDocumento objects and back.
 * The static lookups read by id or by code and series, converting through GetFE_TipoDocumentoByDb,
 * and Update writes the current values through ValorizzaRecord. EstraiSerie derives a series from
 * an invoice XML. It reads the document number and picks the extraction rule of the issuing
 * subject, first the third-party intermediary if a rule exists for its fiscal id and otherwise the
 * generic CP rule. It then cuts the number by separator or by leading or trailing length. Lookup
 * errors are logged through ClsException, while EstraiSerie returns its errors as text.
 */
using System;
using Lanveren.Model.DB;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Data.Common;
using System.Xml;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsFE_TipoDocumento : Cls_Base
    {
        private string _CodGestionale;
        private string _CodFE;
        private int _CodiceCategoria;
        /// <summary>
        /// Starts as "", but objects built from the database take the column value instead, which
        /// may be null.
        /// </summary>
        private string _Serie = "";
        private int? _NumCampoDocData;
        private int? _NumCampoDocNum;
        private int? _NumCampoDocTipo;
        private int? _NumCampoDocCliente;
        private int? _NumCampoDocClienteRagioneSociale;
        private int? _NumCampoDocSerie;
        /// <summary>
        /// Same as Serie: "" only until GetFE_TipoDocumentoByDb or a caller overwrites it.
        /// </summary>
        private string _idCartellaDocEasy = "";

        private const string NomeClasse = "ClsFE_TipoDocumento";

        #region "Proprietà"

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.CodGestionale.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.CodGestionale"/>.
        /// </remarks>
        public string CodGestionale
        {
            get { return _CodGestionale; }
            set { _CodGestionale = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.CodFE.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.CodFE"/>.
        /// </remarks>
        public string CodFE
        {
            get { return _CodFE; }
            set { _CodFE = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.CodiceCategoria.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.CodiceCategoria"/>.
        /// </remarks>
        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.Serie.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.Serie"/>.
        /// </remarks>
        public string Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocData.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocData"/>.
        /// </remarks>
        public int? NumCampoDocData
        {
            get { return _NumCampoDocData; }
            set { _NumCampoDocData = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocNum.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocNum"/>.
        /// </remarks>
        public int? NumCampoDocNum
        {
            get { return _NumCampoDocNum; }
            set { _NumCampoDocNum = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocTipo.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocTipo"/>.
        /// </remarks>
        public int? NumCampoDocTipo
        {
            get { return _NumCampoDocTipo; }
            set { _NumCampoDocTipo = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocCliente.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocCliente"/>.
        /// </remarks>
        public int? NumCampoDocCliente
        {
            get { return _NumCampoDocCliente; }
            set { _NumCampoDocCliente = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocClienteRagioneSociale.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocClienteRagioneSociale"/>.
        /// </remarks>
        public int? NumCampoDocClienteRagioneSociale
        {
            get { return _NumCampoDocClienteRagioneSociale; }
            set { _NumCampoDocClienteRagioneSociale = value; }
        }

        /// <summary>
        /// Proprietà per Oggetto ClsFE_TipoDocumento.NumCampoDocSerie.
        /// </summary>
        /// <remarks>
        /// Depends on: <seealso cref="Lanveren.BusinessObject.GestoreFramework.ClsFE_TipoDocumento.NumCampoDocSerie"/>.
        /// </remarks>
        public int? NumCampoDocSerie
        {
            get { return _NumCampoDocSerie; }
            set { _NumCampoDocSerie = value; }
        }

        public string idCartellaDocEasy
        {
            get { return _idCartellaDocEasy; }
            set { _idCartellaDocEasy = value; }
        }

        #endregion

        #region "Metodi"

        public ClsFE_TipoDocumento()
        {
            //Eseguo costruttore della classe ClsBase
        }

        public ClsFE_TipoDocumento(Object senderPerGestore) : base(senderPerGestore)
        {
            //Eseguo costruttore della classe ClsBase
        }

        #region "privati"

        
        //Metodo che valorizza la classe Gestore con i dati provenienti dal database
        private static ClsFE_TipoDocumento GetFE_TipoDocumentoByDb(Model.DB.FE_TipoDocumento param)
        {
            ClsFE_TipoDocumento objRet = new ClsFE_TipoDocumento();
            objRet.CodFE = param.CodFE;
            objRet.CodiceCategoria = param.CodiceCategoria.Value;
            objRet.Serie = param.Serie;
            objRet.NumCampoDocData = param.NumCampoDocData;
            objRet.NumCampoDocNum = param.NumCampoDocNum;
            objRet.NumCampoDocTipo = param.NumCampoDocTipo;
            objRet.NumCampoDocCliente = param.NumCampoDocCliente;
            objRet.NumCampoDocClienteRagioneSociale = param.NumCampoDocClienteRagioneSociale;
            objRet.NumCampoDocSerie = param.NumCampoDocSerie;
            objRet.idCartellaDocEasy = param.idCartellaDocEasy;
            return objRet;
        }

        //Metodo che valorizza il modello con i dati provenienti di output dell'UI
        private Model.DB.FE_TipoDocumento ValorizzaRecord()
        {
            Model.DB.FE_TipoDocumento objRet = new Model.DB.FE_TipoDocumento();

            objRet.CodFE = this.CodFE;
            objRet.CodiceCategoria = this.CodiceCategoria;
            objRet.Serie = this.Serie;
            objRet.NumCampoDocData = this.NumCampoDocData;
            objRet.NumCampoDocNum = this.NumCampoDocNum;
            objRet.NumCampoDocTipo = this.NumCampoDocTipo;
            objRet.NumCampoDocCliente = this.NumCampoDocCliente;
            objRet.NumCampoDocClienteRagioneSociale = this.NumCampoDocClienteRagioneSociale;
            objRet.NumCampoDocSerie = this.NumCampoDocSerie;
            objRet.idCartellaDocEasy = this.idCartellaDocEasy;
            return objRet;
        }

        #endregion


        #region "pubblici"

        /// <summary>
        /// Metodo GetByIdTipoDocumento
        /// </summary>
        /// <param name="param">Parametro di tipo Int, idTipoDocumento, di input per estrarre il dato</param>
        /// <returns>
        /// Valore di tipo ClsFE_TipoDocumento, che conterrà il dato estratto.
        /// </returns>
        public static ClsFE_TipoDocumento GetByIdTipoDocumento(int param)
        {
            try
            {

                // Null when no row has this id; any exception is logged and also yields null.
                Model.DB.FE_TipoDocumento Tmp = Model.DB.FE_TipoDocumento.GetByIdTipoDocumento(param);
                //Estraggo il modello dal database, passa l'idTipoDocumento come parametro, e istanzio l'oggetto ClsFE_TipoDocumento con i dati del modello.
                //Lo ritorno.
                if (Tmp != null)
                {
                    return GetFE_TipoDocumentoByDb(Tmp);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByIdTipoDocumento");
                return null;
            }
        }

        public static ClsFE_TipoDocumento GetByTipoDocumentoSerie(string codiceTipoDocumento,string serie)
        {
            try
            {
                // Looks up one row by document type code plus series, returning null both for no
                // match and after a logged exception.
                Model.DB.FE_TipoDocumento Tmp = Model.DB.FE_TipoDocumento.GetByCodiceTipoDocSerie(codiceTipoDocumento,serie);
                if (Tmp != null)
                {
                    return GetFE_TipoDocumentoByDb(Tmp);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByTipoDocumentoSerie");
                return null;
            }
        }

        public static bool IsPresenteSerieNoAsterisco(string codiceTipoDocumento)
        {
            try
            {
                // True only when the query returns at least one row; a null or empty result and
                // any logged exception all give false.
                Model.DB.FE_TipoDocumento_Collection col = Model.DB.FE_TipoDocumento.GetByCodiceTipoDocSerieNoAsperisco(codiceTipoDocumento);
                if (col != null && col.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsPresenteSerieNoAsterisco");
                return false;
            }
        }

        /// <summary>
        /// When bPath is true, fileXML is a file path; otherwise it is the XML text itself. On
        /// success serie holds the extracted series. On any failure serie stays "" and error holds
        /// a message, either a fixed one or the exception's Message.
        /// </summary>
        public static bool EstraiSerie(string fileXML, bool bPath, out string serie, out string error)
        {
            serie = "";
            error = "";
                
            XmlDocument par_XmlPath = new XmlDocument();
            // With no resolver, external DTDs and entities referenced by the document are not
            // fetched while loading.
            par_XmlPath.XmlResolver = null;

            string idFiscaleEmittente = "";
            string numeroDocumentoEmittente = "";
            TipoSoggettoEmittente tipoSoggettoEmittente = TipoSoggettoEmittente.CP;


            Cls_FE_SoggettiEmittenti objSoggetto = null;

            Cls_FE_Campi_Import objSogg = null;

            try
            {
                if (bPath)
                {
                    XmlTextReader TestoXML = new XmlTextReader(fileXML);
                    TestoXML.XmlResolver = null;
                    par_XmlPath.Load(TestoXML);
                    TestoXML.Close();
                }
                else
                {
                    // Malformed XML throws here and ends up in the catch, which returns false with
                    // the parser's message.
                    par_XmlPath.LoadXml(fileXML);                    
                }

                if (par_XmlPath == null)
                {
                    error = "Non è stato possibile caricare il file XML";
                    return false;
                }
               
                //Leggo il numero del documento e la serie calo ora dalle varie indicazioni fornite dall'utente il numero di Serie

                XmlNode nodoNumDoc = par_XmlPath.SelectSingleNode("//FatturaElettronicaBody/DatiGenerali/DatiGeneraliDocumento/Numero");
                // The "//" path returns the first matching Numero in document order; a missing
                // node stops the extraction with an error.
                if (nodoNumDoc != null)
                {
                    numeroDocumentoEmittente = nodoNumDoc.InnerText;
                }
                else
                {
                    error = "Non è stato possibile leggere numero e serie documento";
                    return false;
                }

                //Leggo l'id fiscale dell'emittente quindi determino se è terzo Intermediario o Soggetto Emittente
                XmlNode nodoIdFiscaleEmittente = par_XmlPath.SelectSingleNode("//FatturaElettronicaHeader/TerzoIntermediarioOSoggettoEmittente/DatiAnagrafici/IdFiscaleIVA/IdCodice");
                // A present intermediary fiscal id first selects the TS rule for that id. If no TS
                // rule exists for it, the next check falls back to the CP rule, which is looked up
                // with no id.
                if (nodoIdFiscaleEmittente != null)
                {
                    idFiscaleEmittente = nodoIdFiscaleEmittente.InnerText;
                    tipoSoggettoEmittente = TipoSoggettoEmittente.TS;
                    objSoggetto = Cls_FE_SoggettiEmittenti.GetAllCollectionBySoggetto(tipoSoggettoEmittente, idFiscaleEmittente);
                    if (objSoggetto == null)
                    {
                        tipoSoggettoEmittente = TipoSoggettoEmittente.CP;
                    }
                }

                if (tipoSoggettoEmittente == TipoSoggettoEmittente.CP)
                {
                    objSoggetto = Cls_FE_SoggettiEmittenti.GetAllCollectionBySoggetto(tipoSoggettoEmittente, null);
                }

                // The found subject only names the import field, FE_Codice_Campo; the actual
                // cutting rule is that field's Cls_FE_Campi_Import record.
                if (objSoggetto != null)
                {
                    objSogg = Cls_FE_Campi_Import.GetByPk(objSoggetto.FE_Codice_Campo);
                }
                else
                {
                    error = "Non è stato possibile determinare la regola per l'estrazione della serie";
                    return false;
                }

                // Any Separatore other than null, "", "I" or "F" is used as a split character;
                // only its first character counts.
                if (objSogg.Separatore != null && objSogg.Separatore != "" && objSogg.Separatore != "I" && objSogg.Separatore != "F")
                {
                    char sep = objSogg.Separatore.ToCharArray()[0];

                    if (numeroDocumentoEmittente.IndexOf(sep) != -1)
                    {
                        // Takes the part at IndiceSeparatore: for "123/A" with "/" and index 1 the
                        // series is "A", and with index 0 it is "123". An index past the last part
                        // throws and ends in the catch with that message.
                        numeroDocumentoEmittente = numeroDocumentoEmittente.Split(sep)[objSogg.IndiceSeparatore];
                    }
                    else
                    {
                        // A number without the separator gives a series of one space, not "".
                        numeroDocumentoEmittente = " ";
                    }

                }
                else
                {
                    //testo I caso per caso
                    if (objSogg.Separatore != null && objSogg.Separatore == "I")
                    {
                        // "I" works from the start: a positive length keeps that many leading
                        // characters, so "AB12345" with 2 gives "AB". A number no longer than the
                        // length is left whole.
                        if (objSogg.LunghezzaCampo > 0 && numeroDocumentoEmittente.Length > objSogg.LunghezzaCampo)
                        {
                            numeroDocumentoEmittente = numeroDocumentoEmittente.Substring(0, objSogg.LunghezzaCampo);
                        }
                        // A negative length drops that many leading characters instead: "AB12345"
                        // with -2 gives "12345".
                        if (objSogg.LunghezzaCampo < 0 && numeroDocumentoEmittente.Length > Math.Abs(objSogg.LunghezzaCampo))
                        {
                            numeroDocumentoEmittente = numeroDocumentoEmittente.Substring(Math.Abs(objSogg.LunghezzaCampo));
                        }
                    }
                    //testo F caso per caso
                    if (objSogg.Separatore != null && objSogg.Separatore == "F")
                    {
                        // "F" works from the end: a positive length keeps that many trailing
                        // characters, so "12345AB" with 2 gives "AB". A number no longer than the
                        // length is left whole.
                        if (objSogg.LunghezzaCampo > 0 && numeroDocumentoEmittente.Length - objSogg.LunghezzaCampo > 0)
                        {
                            numeroDocumentoEmittente = numeroDocumentoEmittente.Substring(numeroDocumentoEmittente.Length - objSogg.LunghezzaCampo);

                        }
                        // A negative length drops that many trailing characters: "12345AB" with -2
                        // gives "12345".
                        if (objSogg.LunghezzaCampo < 0 && numeroDocumentoEmittente.Length - Math.Abs(objSogg.LunghezzaCampo) > 0)
                        {
                            numeroDocumentoEmittente = numeroDocumentoEmittente.Substring(0, numeroDocumentoEmittente.Length - Math.Abs(objSogg.LunghezzaCampo));

                        }
                    }
                }

                // With a null or empty Separatore, or a zero length under "I" or "F", no branch
                // changes the text and the whole document number becomes the series.
                serie = numeroDocumentoEmittente;

                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                return false;
            }
            finally
            {
                par_XmlPath = null;
            }
        }

        /// <summary>
        /// Writes this object's values through ValorizzaRecord and the model's Update. Any result
        /// other than -1 counts as success; an exception is logged and gives false.
        /// </summary>
        public bool Update()
        {
            try
            {
                Model.DB.FE_TipoDocumento Tmp = ValorizzaRecord();
                return (Tmp.Update() != -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return false;
            }
        }

        #endregion
        #endregion
    }
}

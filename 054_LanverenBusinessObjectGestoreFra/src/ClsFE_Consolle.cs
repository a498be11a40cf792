/*
 * Keeps one consolle row per electronic invoice document: a ClsFE_Consolle instance mirrors an
 * FE_Consolle database record through two copy helpers, and Insert, Update and Delete write it
 * back. For a manual import, GetDocFatturaElettronicaImportManuale unwraps a signed file, detects
 * the XML schema version, resolves the FE document type and archive category, and fills a
 * ClsDocumento. Its bfirmato and tipodocFe outputs are exactly the inputs that
 * AggiornaConsollePostImport takes to insert the row with state FIR or ARC. Before a row is
 * changed or removed, IsModificabile checks the provider id, StatoDocEasy, the state table entry
 * and the linked document's blocking controls. Methods with try blocks turn exceptions into a
 * false result, an appended error string, or an empty or null result.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using FattElPec = global::FattElettr_1_1;
using FattElPec2 = global::FattElettr_1_2_1;
using FattElPecSms = global::FattElettr_Semplificata_1_0_1;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsFE_Consolle : Cls_Base
    {
        #region "attributi"

        /// <summary>
        /// Primary key. It stays null until Insert assigns one or a lookup fills it, and UndoStato
        /// and Delete stop with an error while it is null.
        /// </summary>
        private int? _ID_Record = null;
        /// <summary>
        /// Together with _ChiaveRecordCategoria, identifies the linked document for
        /// ClsDocumento.GetDocumentoById. Code that opens the document checks both for null first.
        /// </summary>
        private int? _CodiceCategoria = null;
        private int? _ChiaveRecordCategoria = null;
        /// <summary>
        /// The PDF category pair is neither written by ValorizzaRecord nor read back by
        /// ValorizzaClasseByDB, so it exists only in memory.
        /// </summary>
        private int? _CodiceCategoriaPDF = null;
        private int? _ChiaveRecordCategoriaPDF = null;
        private string _CodiceDitta = null;
        private string _CodiceDittaZalveNixormatica = null;
        /// <summary>
        /// State code such as ARC or FIR. UndoStato compares it trimmed and upper-cased, while
        /// CambioStato compares it exactly against the ClsFE_Stati.e_StatiFE names.
        /// </summary>
        private string _StatoCodice = null;
        private string _StatoSDI = null;
        private string _StatoPA = null;
        private string _NomeFileOriginale = null;
        private string _IdSdi = null;
        private DateTime? _DataInvioSdi = null;
        private DateTime? _DataPresaInCaricoPA = null;
        /// <summary>
        /// CambioStato clears this to an empty string, not null, when the record moves to FIR or
        /// ARC. GetByU_MsgIdPec searches on it.
        /// </summary>
        private string _U_MsgIdPec = null;
        private DateTime? _DataGenerazioneXML = null;
        private string _Note = null;
        private DateTime? _DocData = null;
        private string _DocNum = null;
        private string _DocTipo = null;
        private string _DocCliente = null;
        private string _DocClienteRagioneSociale = null;
        private string _DocSerie = null;
        /// <summary>
        /// When AggiornaConsolle runs in manual mode, this is set to ClsFramework.Login and
        /// _TipoArchiviazione is set to M.
        /// </summary>
        private string _LoginModStatoManuale = null;
        private string _TipoArchiviazione = null;
        /// <summary>
        /// A non-empty value that ClsFE_Stati.IsFECancellabileDocEasy rejects blocks changes,
        /// unless _IdProvider is above zero. LeggiFattureConsolleAggiornareStato filters rows on
        /// this column.
        /// </summary>
        private string _StatoDocEasy = null;
        /// <summary>
        /// Any value above zero makes IsModificabile skip the StatoDocEasy check.
        /// </summary>
        private int? _IdProvider = null;
        private string _NomeFileInvioProvider = null;
        /// <summary>
        /// Not copied to or from FE_Consolle, so it is never stored.
        /// </summary>
        private bool _Selezionato = false;
        private const string NomeClasse = "ClsFE_Consolle";
        private DateTime? _dataregistrazione = null;
        private int? _numeroregistrazione = null;
        private string _ultimoMessaggioDocEasy = null;

        #endregion

        #region "proprietà"

        public int? ID_Record
        {
            get { return _ID_Record; }
            set { _ID_Record = value; }
        }

        public int? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        public int? ChiaveRecordCategoria
        {
            get { return _ChiaveRecordCategoria; }
            set { _ChiaveRecordCategoria = value; }
        }

        public int? CodiceCategoriaPDF
        {
            get { return _CodiceCategoriaPDF; }
            set { _CodiceCategoriaPDF = value; }
        }
        public int? ChiaveRecordCategoriaPDF
        {
            get { return _ChiaveRecordCategoriaPDF; }
            set { _ChiaveRecordCategoriaPDF = value; }
        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public string CodiceDittaZalveNixormatica
        {
            get { return _CodiceDittaZalveNixormatica; }
            set { _CodiceDittaZalveNixormatica = value; }
        }

        public string StatoCodice
        {
            get { return _StatoCodice; }
            set { _StatoCodice = value; }
        }

        public string StatoSDI
        {
            get { return _StatoSDI; }
            set { _StatoSDI = value; }
        }

        public string StatoPA
        {
            get { return _StatoPA; }
            set { _StatoPA = value; }
        }

        public string NomeFileOriginale
        {
            get { return _NomeFileOriginale; }
            set { _NomeFileOriginale = value; }
        }

        public string IdSdi
        {
            get { return _IdSdi; }
            set { _IdSdi = value; }
        }

        public DateTime? DataInvioSdi
        {
            get { return _DataInvioSdi; }
            set { _DataInvioSdi = value; }
        }

        public DateTime? DataPresaInCaricoPA
        {
            get { return _DataPresaInCaricoPA; }
            set { _DataPresaInCaricoPA = value; }
        }

        public string U_MsgIdPec
        {
            get { return _U_MsgIdPec; }
            set { _U_MsgIdPec = value; }
        }

        public DateTime? DataGenerazioneXML
        {
            get { return _DataGenerazioneXML; }
            set { _DataGenerazioneXML = value; }
        }

        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        public DateTime? DocData
        {
            get { return _DocData; }
            set { _DocData = value; }
        }

        public string DocNum
        {
            get { return _DocNum; }
            set { _DocNum = value; }
        }

        public string DocTipo
        {
            get { return _DocTipo; }
            set { _DocTipo = value; }
        }

        public string DocCliente
        {
            get { return _DocCliente; }
            set { _DocCliente = value; }
        }

        public string DocClienteRagioneSociale
        {
            get { return _DocClienteRagioneSociale; }
            set { _DocClienteRagioneSociale = value; }
        }

        public string DocSerie
        {
            get { return _DocSerie; }
            set { _DocSerie = value; }
        }

        public string LoginModStatoManuale
        {
            get { return _LoginModStatoManuale; }
            set { _LoginModStatoManuale = value; }
        }

        public string TipoArchiviazione
        {
            get { return _TipoArchiviazione; }
            set { _TipoArchiviazione = value; }
        }

        public bool Selezionato
        {
            get { return _Selezionato; }
            set { _Selezionato = value; }
        }

        public string StatoDocEasy
        {
            get { return _StatoDocEasy; }
            set { _StatoDocEasy = value; }
        }

        public int? IdProvider
        {
            get { return _IdProvider; }
            set { _IdProvider = value; }
        }

        public string NomeFileInvioProvider
        {
            get { return _NomeFileInvioProvider; }
            set { _NomeFileInvioProvider = value; }
        }

        public int? numeroregistrazione
        {
            get => _numeroregistrazione;
            set => _numeroregistrazione = value;
        }

        public DateTime? dataregistrazione
        {
            get => _dataregistrazione;
            set => _dataregistrazione = value;
        }

        public string UltimoMessaggioDocEasy
        {
            get => _ultimoMessaggioDocEasy;
            set => _ultimoMessaggioDocEasy = value;
        }

        #endregion

        #region "Costruttori"
        public ClsFE_Consolle(){}

        /// <summary>
        /// Passes the sender on to Cls_Base. The static helpers in this class create instances only
        /// through the parameterless form.
        /// </summary>
        public ClsFE_Consolle(object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region "helper"

        /// <summary>
        /// Builds the FE_Consolle row from the current property values, for Insert, Update and
        /// Delete. CodiceCategoriaPDF, ChiaveRecordCategoriaPDF and Selezionato are left out. A new
        /// column must be added both here and in ValorizzaClasseByDB, or it is lost on one side of
        /// the round trip.
        /// </summary>
        private FE_Consolle ValorizzaRecord()
        {
            return new FE_Consolle
            {
                ID_Record = this.ID_Record,
                CodiceCategoria = this.CodiceCategoria,
                ChiaveRecordCategoria = this.ChiaveRecordCategoria,
                CodiceDitta = this.CodiceDitta,
                CodiceDittaZalveNixormatica = this.CodiceDittaZalveNixormatica,
                StatoCodice = this.StatoCodice,
                StatoSDI = this.StatoSDI,
                StatoPA = this.StatoPA,
                NomeFileOriginale = this.NomeFileOriginale,
                IdSdi = this.IdSdi,
                DataInvioSdi = this.DataInvioSdi,
                DataPresaInCaricoPA = this.DataPresaInCaricoPA,
                U_MsgIdPec = this.U_MsgIdPec,
                Note = this.Note,
                DocData = this.DocData,
                DocNum = this.DocNum,
                DocTipo = this.DocTipo,
                DocCliente = this.DocCliente,
                DocClienteRagioneSociale = this.DocClienteRagioneSociale,
                DocSerie = this.DocSerie,
                DataGenerazioneXML = this.DataGenerazioneXML,
                LoginModStatoManuale = this.LoginModStatoManuale,
                TipoArchiviazione = this.TipoArchiviazione,
                StatoDocEasy = this.StatoDocEasy,
                IdProvider = this.IdProvider,
                NomeFileInvioProvider = this.NomeFileInvioProvider,
                numeroregistrazione = this.numeroregistrazione,
                dataregistrazione = this.dataregistrazione,
                UltimoMessaggioDocEasy= this.UltimoMessaggioDocEasy
            };
        }

        /// <summary>
        /// Reverse copy of ValorizzaRecord, used by every read method that returns full objects.
        /// The single-record getters check objDb for null before calling it.
        /// </summary>
        private static ClsFE_Consolle ValorizzaClasseByDB(FE_Consolle objDb)
        {

            return new ClsFE_Consolle
            {
                ID_Record = objDb.ID_Record,
                CodiceCategoria = objDb.CodiceCategoria,
                ChiaveRecordCategoria = objDb.ChiaveRecordCategoria,
                CodiceDitta = objDb.CodiceDitta,
                CodiceDittaZalveNixormatica = objDb.CodiceDittaZalveNixormatica,
                StatoCodice = objDb.StatoCodice,
                StatoSDI = objDb.StatoSDI,
                StatoPA = objDb.StatoPA,
                NomeFileOriginale = objDb.NomeFileOriginale,
                IdSdi = objDb.IdSdi,
                DataInvioSdi = objDb.DataInvioSdi,
                DataPresaInCaricoPA = objDb.DataPresaInCaricoPA,
                U_MsgIdPec = objDb.U_MsgIdPec,
                Note = objDb.Note,
                DocData = objDb.DocData,
                DocNum = objDb.DocNum,
                DocTipo = objDb.DocTipo,
                DocCliente = objDb.DocCliente,
                DocClienteRagioneSociale = objDb.DocClienteRagioneSociale,
                DocSerie = objDb.DocSerie,
                DataGenerazioneXML = objDb.DataGenerazioneXML,
                LoginModStatoManuale = objDb.LoginModStatoManuale,
                TipoArchiviazione = objDb.TipoArchiviazione,
                StatoDocEasy = objDb.StatoDocEasy,
                IdProvider = objDb.IdProvider,
                NomeFileInvioProvider = objDb.NomeFileInvioProvider,
                numeroregistrazione = objDb.numeroregistrazione,
                dataregistrazione = objDb.dataregistrazione,
                UltimoMessaggioDocEasy = objDb.UltimoMessaggioDocEasy
            };
        }
        #endregion


        #region "metodi-statici"

        /// <summary>
        /// Inserts a manual consolle row for an imported document, with state FIR when bfirmato is
        /// true and ARC otherwise. On success, MsgErrore is replaced by the ERR2173 description
        /// and, when bViewMessage is set, shown through ClsException.GestException. Callers
        /// therefore get a message text even when true is returned. On failure, the text collected
        /// by AggiornaConsolle is wrapped in ERR1123; an exception leaves its full ToString text,
        /// stack included.
        /// </summary>
        public static bool AggiornaConsollePostImport(bool bViewMessage, string dittaZalveNix, bool bfirmato, ClsFE_TipoDocumento tipodocFe, ClsDocumento docFatturaElettronicaXml, ref int idConsolle, ref string MsgErrore)
        {
            try
            {

                string stato = "ARC";
                if (bfirmato)
                {
                    stato = "FIR";
                }

                // Because manuale is true, the row also records the current login and
                // TipoArchiviazione M. The consolle company comes from ClsFramework.CodiceDitta;
                // the second company code comes from dittaZalveNix.
                if (AggiornaConsolle(ClsFramework.CodiceDitta, dittaZalveNix, tipodocFe, docFatturaElettronicaXml, true, stato, ref idConsolle, ref MsgErrore))
                {

                    MsgErrore = clsErrori.GetErrorDescription(enumErrore.ERR2173);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgErrore);
                    }

                    return true;
                }
                MsgErrore = clsErrori.GetErrorDescription(enumErrore.ERR1123, MsgErrore);
                if (bViewMessage)
                {
                    ClsException.GestException(MsgErrore);
                }

                return false;
            }
            catch (Exception ex)
            {
                MsgErrore = ex.ToString();
                if (bViewMessage)
                {
                    ClsException.GestException(MsgErrore);
                }
                return false;
            }
        }

        /// <summary>
        /// Short form. It supplies local placeholders for the parsed invoice object and the
        /// version, and reaches the full overload through the next-but-one overload, which allows
        /// renaming.
        /// </summary>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaZalveNix, ref bool bfirmato,
                                                             ref ClsFE_TipoDocumento tipodocFe, ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero,
                                                             ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore)
        {
            object objFatturaElettronica = null;
            Utility.ClsVersione.VersioneFatturaElettronica versione = new Utility.ClsVersione.VersioneFatturaElettronica();
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaZalveNix, ref bfirmato,
                                                            ref tipodocFe, ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero,
                                                            ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore, ref objFatturaElettronica,
                                                            ref versione);
        }
        /// <summary>
        /// Same as the overload above, but passes bRinominafileParametro straight to the full
        /// overload. The parsed invoice object and the detected version are discarded.
        /// </summary>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaZalveNix, ref bool bfirmato,
                                                          ref ClsFE_TipoDocumento tipodocFe, ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero,
                                                          ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore, bool bRinominafileParametro)
        {
            object objFatturaElettronica = null;
            Utility.ClsVersione.VersioneFatturaElettronica versione = new Utility.ClsVersione.VersioneFatturaElettronica();
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaZalveNix, ref bfirmato,
                                                            ref tipodocFe, ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero,
                                                            ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore, ref objFatturaElettronica,
                                                            ref versione, bRinominafileParametro);
        }

        // Importazione manuale di un documento su consolle-----------------------------------------------------------------------------------------------------------------------------------------
        //---------------------------------------------------------------------------------------
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaZalveNix, ref bool bfirmato,
                                                    ref ClsFE_TipoDocumento tipodocFe, ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero,
                                                    ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore, ref object objFatturaElettronica, ref Utility.ClsVersione.VersioneFatturaElettronica versione)
        {
            // Exposes the parsed invoice object and the detected version to the caller, and always
            // passes true for bRinominafileParametro.
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaZalveNix, ref bfirmato,
                                                    ref tipodocFe, ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero,
                                                    ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore, ref objFatturaElettronica,
                                                    ref versione,true);
        }
        /// <summary>
        /// Full import. It unwraps .p7m or .tsd files, detects the FatturaElettronica schema
        /// version, deserializes and optionally validates the XML, resolves the FE document type
        /// and category, and loads a new ClsDocumento from the file. Every failure sets MsgError,
        /// shows it when bViewMessage is true, and returns false. ValorizzaAttributiFEdaFile fills
        /// dtData and the code, series and name outputs. bfirmato ends true for a signed container
        /// or for XML that carries a signature value.
        /// </summary>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaZalveNix, ref bool bfirmato,
                                                      ref ClsFE_TipoDocumento tipodocFe, ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva, ref string strSerieNumero,
                                                      ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore,ref object objFatturaElettronica, ref Utility.ClsVersione.VersioneFatturaElettronica versione,
                                                      bool bRinominafileParametro)
        {
            // fileToImport always stays the path of the file as received. fileDaImportare becomes
            // the extracted XML when the input is signed, and it is the file that gets parsed.
            var fileToImport = fileImportToImport;
            var fileDaImportare = fileToImport;
            var estFirmato = "";
            // The comparison below is an exact, case-sensitive match on whatever TrovaEstensione
            // returns.
            ClsGestoreFiles.TrovaEstensione(fileToImport, out estFirmato);

            bfirmato = false;
            if (estFirmato.Equals(".p7m") ||
                estFirmato.Equals(".tsd"))
            {
                bfirmato = true;

                var objS = new ClsSecurity((object)null);
                // The extracted XML is written to the path returned in fileDaImportare. It is
                // deleted again once ValorizzaAttributiFEdaFile has read it.
                if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(fileToImport, out fileDaImportare, estFirmato,
                                                            true, false))
                {
                    // A successful call that still yields no path is treated like a failed
                    // extraction and gets the same ERR301 message.
                    if (string.IsNullOrEmpty(fileDaImportare))
                    {
                        MsgError = clsErrori.GetErrorDescription(enumErrore.ERR301);
                        if (bViewMessage)
                        {
                            ClsException.GestException(MsgError);
                        }
                        return false;
                    }
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ERR301);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
            }


            // Only the three versions handled below are parsed. Any other detected value passes
            // through with tipoDocGestionale still empty.
            if (!Utility.ClsVersione.GetVersioneXmlFatturaElettr(fileDaImportare, out versione))
            {
                MsgError = clsErrori.GetErrorDescription(enumErrore.ERR1271);
                if (bViewMessage)
                {
                    ClsException.GestException(MsgError);
                }

                return false;
            }
            // strErrore collects validation and series messages. Several later error paths place
            // it before their own text in MsgError.
            var strErrore = "";
            tipoDocGestionale = "";
            string sign = null;
            var serie = "";
            TestaCategoria objCat = null;
            ClsASZalveNixAnagrafiDitte objDitta = null;
            if (versione == Utility.ClsVersione.VersioneFatturaElettronica.v1_1)
            {
                FattElPec.FatturaElettronicaType fatturaElettronicaXml = null;

                // If deserialization yields null, reading the body below throws, and the error is
                // reported as ERR1186.
                fatturaElettronicaXml = (FattElPec.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileDaImportare, typeof(FattElPec.FatturaElettronicaType));
                // Each branch stores the deserialized object in objFatturaElettronica, so the
                // overloads with that ref parameter can hand it back.
                objFatturaElettronica = fatturaElettronicaXml;
                var objXml = new ClsXml();
                // Schema validation runs only when ClsParametri.getControllaValidazioneXml() is
                // true, against the XSD of this version. In this branch MsgError is replaced,
                // whereas the v1.2.1 and vFPR12 branches append to it.
                if (ClsParametri.getControllaValidazioneXml() && !objXml.ValidazioneXml(fileDaImportare, objXml.XsdFatturaElettronica_v1_1, ref strErrore))
                {
                    MsgError = clsErrori.GetErrorDescription(enumErrore.ERR309, strErrore);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }


                try
                {
                    // The document type is taken from the first body only. A missing body,
                    // DatiGenerali or DatiGeneraliDocumento throws here, and the catch turns it
                    // into ERR1186.
                    tipoDocGestionale = fatturaElettronicaXml.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                }
                catch
                {
                    MsgError = MsgError + strErrore + clsErrori.GetErrorDescription(enumErrore.ERR1186);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                // A signature element with a value marks the XML itself as signed. This flag is
                // applied to doc and bfirmato only at the end.
                if (fatturaElettronicaXml != null && fatturaElettronicaXml.Signature != null && fatturaElettronicaXml.Signature.SignatureValue != null)
                {
                    sign = fatturaElettronicaXml.Signature.SignatureValue.Value.ToString();
                }

            }
            else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.v1_2_1)
            {
                // Same steps as the v1.1 branch, using the v1.2.1 types and XSD.
                FattElPec2.FatturaElettronicaType fatturaElettronicaXml = null;
                fatturaElettronicaXml = (FattElPec2.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileDaImportare, typeof(FattElPec2.FatturaElettronicaType));
                objFatturaElettronica = fatturaElettronicaXml;
                var objXml = new ClsXml();
                if (ClsParametri.getControllaValidazioneXml() && !objXml.ValidazioneXml(fileDaImportare, objXml.XsdFatturaElettronica_v1_2_1, ref strErrore))
                {
                    MsgError = MsgError + clsErrori.GetErrorDescription(enumErrore.ERR309, strErrore);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                try
                {
                    tipoDocGestionale = fatturaElettronicaXml.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                }
                catch
                {
                    MsgError = MsgError + clsErrori.GetErrorDescription(enumErrore.ERR1186);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                if (fatturaElettronicaXml != null && fatturaElettronicaXml.Signature != null && fatturaElettronicaXml.Signature.SignatureValue != null)
                {
                    sign = fatturaElettronicaXml.Signature.SignatureValue.Value.ToString();
                }

            }
            else if (versione == Utility.ClsVersione.VersioneFatturaElettronica.vFPR12)
            {
                // vFPR12 is deserialized with the FattElPecSms types and checked against
                // XsdFatturaElettronica_FSM10.
                FattElPecSms.FatturaElettronicaType fatturaElettronicaXml = null;
                fatturaElettronicaXml = (FattElPecSms.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(fileDaImportare, typeof(FattElPecSms.FatturaElettronicaType));
                objFatturaElettronica = fatturaElettronicaXml;
                var objXml = new ClsXml();
                if (ClsParametri.getControllaValidazioneXml() && !objXml.ValidazioneXml(fileDaImportare, objXml.XsdFatturaElettronica_FSM10, ref strErrore))
                {
                    MsgError = MsgError + clsErrori.GetErrorDescription(enumErrore.ERR309, strErrore);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                try
                {
                    tipoDocGestionale = fatturaElettronicaXml.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                }
                catch
                {
                    MsgError = MsgError + clsErrori.GetErrorDescription(enumErrore.ERR1186);
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                if (fatturaElettronicaXml != null && fatturaElettronicaXml.Signature != null && fatturaElettronicaXml.Signature.SignatureValue != null)
                {
                    sign = fatturaElettronicaXml.Signature.SignatureValue.Value.ToString();
                }

            }
            
            // Lookup by series. When the type needs a series, the series is read from the parsed
            // XML and used together with the type. Example: type T with series A first tries (T,
            // A); if that finds nothing, or finds a record with no CodFE, the wildcard record (T,
            // "*") is used instead.
            if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(tipoDocGestionale))
            {
                if (!ClsFE_TipoDocumento.EstraiSerie(fileDaImportare, true, out serie, out strErrore))
                {
                    MsgError = "Errore durante la lettura della serie documento. " + strErrore;
                    if (bViewMessage)
                    {
                        ClsException.GestException(MsgError);
                    }
                    return false;
                }
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, serie);
            }
            // tipodocFe is a ref argument. When no series lookup ran, a non-null value passed in
            // by the caller that has a CodFE is kept as it is.
            if (tipodocFe == null)
            {
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");
            }
            else if (tipodocFe.CodFE == null)
            {
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");
            }
            // Neither a series record nor a wildcard record exists for this document type.
            if (tipodocFe == null)
            {
                MsgError = MsgError + strErrore + clsErrori.GetErrorDescription(enumErrore.ERR1453, tipoDocGestionale);
                if (bViewMessage)
                {
                    ClsException.GestException(MsgError);
                }
                return false;
            }

            // The CodiceCategoria of the FE type chooses the archive category in which the
            // document is created.
            objCat = TestaCategoria.GetByPk(tipodocFe.CodiceCategoria);
            if (objCat == null)
            {
                MsgError = MsgError + strErrore + clsErrori.GetErrorDescription(enumErrore.ERR1835, tipoDocGestionale);
                if (bViewMessage)
                {
                    ClsException.GestException(MsgError);
                }
                return false;
            }

            // The company is the preferred, associated footprint company, not one read from the
            // invoice. Its code is returned through dittaZalveNix.
            objDitta = ClsASZalveNixAnagrafiDitte.GetByPreferitoAssociato();
            if (objDitta == null)
            {
                MsgError = MsgError + strErrore + clsErrori.GetErrorDescription(enumErrore.ERR1081);
                if (bViewMessage)
                {
                    ClsException.GestException(MsgError);
                }
                return false;
            }
            dittaZalveNix = objDitta.Codice;


            // Document id 0 is requested in the chosen category and filled from the received file.
            // For signed input, the stored stream and both paths therefore point to the signed
            // container, not to the extracted XML.
            doc = ClsDocumento.GetDocumentoById(objCat.Codice.Value, 0, false);
            doc.LoadStreamFromfile(fileToImport, false);
            doc.PathCompletoFile = fileToImport;
            doc.PathCompletoFileDowload = fileToImport;
            var strErrors = "";
            if (bfirmato) // ho copiato sopra il fie su cui fare il parsing
            {
                doc.ValorizzaAttributiFEdaFile(versione.ToString(), fileDaImportare, bValorizzaDatiFissiXml, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero, ref strRagioneSociale, ref CodiceFiscalePrestatore, ref strErrors);
                // The temporary extracted XML is removed once it has been read. doc still
                // references the signed original.
                ClsGestoreFiles.DeleteFile(fileDaImportare, false);
            }
            else
            {
                // For unsigned input, PathCompletoFileDowload was just set to fileToImport, so the
                // received file is parsed directly.
                doc.ValorizzaAttributiFEdaFile(versione.ToString(), doc.PathCompletoFileDowload, bValorizzaDatiFissiXml, ref dtData, ref strCodiceFiscale, ref strPartitaIva, ref strSerieNumero, ref strRagioneSociale, ref CodiceFiscalePrestatore, ref strErrors);
            }

            // The stored name comes from the received file, not from the extracted XML.
            var nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(fileToImport);
            doc.SetNomeFile(nomeFile);

            var rinominaFileDaImport = "";
            // The rename applies only when the customisation parameter reads "S", ignoring case
            // and surrounding spaces. The parameter is read for the framework company and login,
            // not for dittaZalveNix.
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FE_RinominaFileAggiungendoProgressivoAInvio, ClsFramework.CodiceDitta, ClsFramework.Login, out rinominaFileDaImport) && rinominaFileDaImport.Trim().ToLower() == "S".ToLower())
            {
                // The rename replaces the text between the first underscore and the next dot with
                // a new progressive number. Example: AA_01.xml gives pos 2 and posSuf 5, so
                // progressive 07 produces AA_07.xml. A name that starts with the underscore (pos
                // 0) or has no underscore is left alone.
                var pos = nomeFile.IndexOf("_");

                if (pos > 0) // ho trovato l'underscore
                {
                    // devo trovare il .
                    var posSuf = nomeFile.IndexOf(".", pos);
                    // The progressive number comes from the FE parameters of dittaZalveNix, and
                    // bRinominafileParametro is passed through unchanged. When no parameters exist
                    // or the call returns false, the import continues under the original name.
                    var objFeParametri = ClsFE_Parametri.GetByPk(dittaZalveNix);
                    if (objFeParametri != null)
                    {
                        var Newprogressivo = "";
                        if (objFeParametri.GestioneProgressivoInvio(dittaZalveNix, objFeParametri, ref Newprogressivo, ref strErrore, bRinominafileParametro))
                        {
                            var newnomeFileProgressivo2 = nomeFile.Substring(0, pos + 1) + Newprogressivo + nomeFile.Substring(posSuf);
                            // The renamed copy goes into the App folder under
                            // ClsFramework.PATH_APPLICAZIONE. The received file itself is not
                            // moved.
                            var pathCompletoFileRenamed = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                            pathCompletoFileRenamed = Path.Combine(pathCompletoFileRenamed, newnomeFileProgressivo2);
                            if (ClsGestoreFiles.CopiaFile(fileToImport, pathCompletoFileRenamed, default(TipoImpersonator)))
                            {
                                // Only the two paths point at the renamed copy; the document name
                                // and NomeOrigineFile keep the received name. If the copy fails,
                                // the original paths stay in place.
                                doc.SetNomeFile(nomeFile);
                                doc.NomeOrigineFile = nomeFile;
                                doc.PathCompletoFile = pathCompletoFileRenamed;
                                doc.PathCompletoFileDowload = pathCompletoFileRenamed;
                            }
                        }
                    }
                }
            }
            // MantieniFileOriginale is set on every successful import, whether the file was
            // renamed or not.
            doc.MantieniFileOriginale = true;
            // sign comes from the XML signature element. An input without a .p7m or .tsd container
            // but with signed XML therefore still ends as firmato.
            if (!string.IsNullOrEmpty(sign))
            {
                doc.IsFirmato = true;
                bfirmato = true;
            }
            return true;
        }

        /// <summary>
        /// Instance wrapper over the four-argument ClsFE_Parametri.GestioneProgressivoInvio, called
        /// on a new ClsFE_Parametri. Exceptions become false, with the message in strErrore. The
        /// import above calls the five-argument overload on the loaded parameters directly.
        /// </summary>
        private bool GestioneProgressivoInvio(string dittaZalveNix, ClsFE_Parametri par, ref string progressivo,
            ref string strErrore)
        {
            try
            {
                ClsFE_Parametri objpar = new ClsFE_Parametri();
                return objpar.GestioneProgressivoInvio(dittaZalveNix, par, ref progressivo, ref strErrore);
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }
        #endregion

        #region "metodi"


        /// <summary>
        /// Assigns the next key as the current maximum plus one (a table whose maximum is 41 gives
        /// 42), then inserts the row. Any return value other than -1 counts as success and copies
        /// the key back to ID_Record. Errors are appended to strError rather than replacing it.
        /// </summary>
        public bool Insert(ref string strError)
        {
            try
            {
                FE_Consolle objDb = ValorizzaRecord();
                objDb.ID_Record = FE_Consolle.GetMaxCodice() + 1;
                if (objDb.Insert() != -1)
                {
                    this.ID_Record = objDb.ID_Record;
                    return true;
                }
                
                    
                strError = strError + "Errore nel salvataggio dei dati della consolle. ";
                return false;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Writes every copied property to the row keyed by ID_Record. The return value of
        /// objDb.Update is not inspected, so only an exception makes this method return false.
        /// </summary>
        public bool Update(ref string strError)
        {
            try
            {
                FE_Consolle objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Finds the row linked to a document for the current framework company. Returns null when
        /// no row matches or the lookup throws. It is an instance method but reads no instance
        /// state.
        /// </summary>
        public ClsFE_Consolle GetByPkDocumento(object CodiceCategoria, object ChiaveRecordCategoria)
        {
            ClsFE_Consolle objRet = null;
            try
            {
                var objDb = FE_Consolle.GetByCodDoc(ClsFramework.CodiceDitta, CodiceCategoria, ChiaveRecordCategoria);
                if (objDb != null)
                {
                    objRet = ValorizzaClasseByDB(objDb);
                }

                return objRet;
            }
            catch
            {
                return objRet;
            }
        }
        /// <summary>
        /// Lookup by key alone, with no company argument. Returns null on no match or on an
        /// exception. IsModificabile calls it on a fresh instance.
        /// </summary>
        public ClsFE_Consolle GetByPk(object idRecord)
        {
            ClsFE_Consolle objRet = null;
            try
            {
                var objDb = FE_Consolle.GetByPk(idRecord);
                if (objDb != null)
                {
                    objRet = ValorizzaClasseByDB(objDb);
                }

                return objRet;
            }
            catch 
            {
                return objRet;
            }
        }

        /// <summary>
        /// Returns all rows with the given file name for a company, as full objects. After an
        /// exception, it returns whatever was added so far, which may be nothing.
        /// </summary>
        public static ClsFE_Consolle_Collection GetByNomeFile(string NomeFile, string codiceDitta)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                var objColl = FE_Consolle.GetByNomeFile(NomeFile, codiceDitta);

                if (objColl != null)
                {
                    foreach (var obj in objColl)
                    {
                        objRetColl.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objRetColl;
            }
            catch
            {
                return objRetColl;
            }
        }

        /// <summary>
        /// Builds the distinct list of CodiceDittaZalveNixormatica values among the rows that
        /// FE_Consolle.GetStatoNonFinale returns, in first-seen order. Example: codes X, Y, X give
        /// [X, Y]. A null code is kept once, like any other value. Contains is a linear scan, so
        /// the cost grows with the number of rows times the number of distinct codes.
        /// </summary>
        public static List<string> GetByDittaInformaticaAttiva()
        {
            var objColl = new ClsFE_Consolle_Collection();
            var objRetColl = new List<string>();
            try
            {
                var objRetCollFe = FE_Consolle.GetStatoNonFinale();
                if (objRetCollFe != null)
                {
                    foreach (var obj in objRetCollFe)
                    {
                        if (!objRetColl.Contains(obj.CodiceDittaZalveNixormatica))
                        {
                            objRetColl.Add(obj.CodiceDittaZalveNixormatica);
                        }
                    }
                }
                return objRetColl;
            }
            catch
            {
                return objRetColl;
            }
        }
        /// <summary>
        /// Same shape as GetByNomeFile, but keyed on the message id stored in U_MsgIdPec.
        /// </summary>
        public static ClsFE_Consolle_Collection GetByU_MsgIdPec(string U_MsgIdPe, string codiceDitta)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                var objRetCollFe = FE_Consolle.GetByU_MsgIdPec(U_MsgIdPe, codiceDitta);
                if (objRetCollFe != null)
                {
                    foreach (var obj in objRetCollFe)
                    {
                        objRetColl.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objRetColl;
            }
            catch
            {
                return objRetColl;
            }
        }

        /// <summary>
        /// The change check and the delete check share IsModificabile. The flag only selects the
        /// wording of the error messages.
        /// </summary>
        public static bool IsFatturaElettronicaModificabile(int id_record, bool bForza, ref string strError)
        {
            return IsModificabile(id_record, bForza, false, ref strError);
        }

        public static bool IsFatturaElettronicaCancellabile(int id_record, bool bForza, ref string strError)
        {
            return IsModificabile(id_record, bForza, true, ref strError);
        }

        /// <summary>
        /// Runs its checks in order, stops at the first failure, and appends that failure's message
        /// to strError. The row must exist. A non-provider row with a blocking StatoDocEasy is
        /// refused, even when bForza is true. A state code missing from ClsFE_Stati is refused. A
        /// state that is not FeRigenerabile is refused unless bForza is set. Finally, the linked
        /// document's ControlliBloccantiCancellazione must pass. A null StatoCodice or a missing
        /// document key skips the matching check.
        /// </summary>
        private static bool IsModificabile(int id_record, bool bForza, bool bCancella, ref string strError)
        {
            var objConsolle = new ClsFE_Consolle();
            objConsolle = objConsolle.GetByPk(id_record);
            if (objConsolle == null)
            {
                strError = strError + "Record non trovato. ";
                return false;
            }

            // gestione caso si tratta di un documento inviato dal provider
            var bIsIdProvider = false;
            // IdProvider above zero marks a document sent through the provider. The StatoDocEasy
            // check does not apply to it.
            if (objConsolle.IdProvider != null)
            {
                if (objConsolle.IdProvider > 0)
                {
                    bIsIdProvider = true;
                }
            }
            if (objConsolle.StatoDocEasy != null)
            {
                // An empty StatoDocEasy is treated like null and lets the record through.
                if (!bIsIdProvider && !String.IsNullOrEmpty(objConsolle.StatoDocEasy) && !ClsFE_Stati.IsFECancellabileDocEasy(objConsolle.StatoDocEasy))
                {
                    if (bCancella)
                    {
                        strError = strError + "Non è possibile cancellare fatture che hanno stato Doceasy: '" +
                               objConsolle.StatoDocEasy + "'";
                    }
                    else
                    {
                        strError = strError + "Non è possibile modificare fatture che hanno stato Doceasy: '" +
                               objConsolle.StatoDocEasy + "'";
                    }
                    return false;
                }
            }

            if (objConsolle.StatoCodice != null)
            {
                var stato = ClsFE_Stati.GetByPk(objConsolle.StatoCodice);
                if (stato != null)
                {
                    // bForza relaxes only this state rule. It does not override the StatoDocEasy
                    // rule or the missing-state rule.
                    if (!stato.FeRigenerabile && !bForza)
                    {
                        if (bCancella)
                        {
                            strError = strError + "Non è possibile cancellare id che non siano in stato diverso da archiviato o firmato, scartato da sdi , con notifica . ";
                        }
                        else
                        {
                            strError = strError + "Non è possibile modificare la fattura in stato: '" +
                               stato.codice + ". ";
                        }
                        return false;
                    }
                }
                else
                {
                    strError = strError + "Non è stato definito lo stato +'" + objConsolle.StatoCodice +
                               " per le FE . ";
                    return false;
                }
            }
            // The document check runs only when both keys are set and GetDocumentoById returns a
            // document. If the document is not found, the record passes.
            if (objConsolle.ChiaveRecordCategoria != null && objConsolle.CodiceCategoria != null)
            {
                // se è fe è in categoria
                var objdoc = ClsDocumento.GetDocumentoById(objConsolle.CodiceCategoria.Value,
                    objConsolle.ChiaveRecordCategoria.Value, false);
                if (objdoc != null)
                {
                    int iStatoDoc = -1;
                    if (!objdoc.ControlliBloccantiCancellazione(out iStatoDoc, false, ref strError))
                    {
                        
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Undoes one step. First the delete checks run without force. Then a row whose StatoCodice
        /// is null, or anything other than ARC (trimmed, any case), is deleted together with its
        /// document through Delete. An ARC row is kept, saved again as ARC, and its document's
        /// signed file is removed.
        /// </summary>
        public bool UndoStato(ref string strError)
        {
            if (this.ID_Record == null)
            {
                strError = strError + "Id Record non valorizzato.";
                return false;
            }
            if (!IsFatturaElettronicaCancellabile(this.ID_Record.Value, false, ref strError))
            {
                return false;
            }

            var bCancella = false;
            if (StatoCodice != null)
            {
                if (StatoCodice.Trim().ToUpper() != "ARC")
                {
                    bCancella = true;
                }
            }
            else
            {
                bCancella = true;
            }

            if (bCancella)
            {
                return Delete(false, false, ref strError);
            }
            else if(StatoCodice.Trim().ToUpper() != "FIR")
            { 
                // metto arcivuata e tolgo id documento.
                int? chiave = ChiaveRecordCategoria;
                int? categoria = CodiceCategoria;
                // The row keeps its document keys; Update writes only the state. The keys are
                // copied to locals for the document lookup that follows.
                StatoCodice = "ARC";

                if (!Update(ref strError))
                {
                    return false;
                }

                // Without document keys, the state change still counts as success, and a note is
                // appended to strError for the caller.
                if (chiave == null || categoria == null)
                {
                    strError = strError + " E' stato cambiato lo stato del  record della consolle attenzione non aveva nessun documento associato.";
                    return true;
                }
                var doc = ClsDocumento.GetDocumentoById(categoria.Value, chiave.Value, false);
                // An unsigned document is left untouched, and the call still succeeds with a
                // warning in strError.
                if (!doc.IsFirmato)
                {
                    strError = strError + " Attenzione il file associato all'id consolle: " + ID_Record.ToString() + " non  era firmato. Documento non modificato.";
                    return true;
                }
                // DeleteFirmato removes the signed copy. If it fails, the call returns false even
                // though the state was already saved.
                if (doc.DeleteFirmato())
                {
                    return true;
                }
                strError = strError + "Errore nella cancellazione del file  firmato. ";
                return false;
            }

            strError = strError + "Errore nella cancellazione del file  firmato Stato non gestito per la cancellazione  ";
            return false;
        }
        /// <param name="bforza">forza anche i record non cancellabili eccetto i provider</param>
        /// <param name="bRigenera">true se si sta fcancellando il record per la sola rigenerazione</param>
        public bool Delete(bool bforza, bool bRigenera, ref string strError)
        {
            try
            {
                if (this.ID_Record == null)
                {
                    strError = strError + "Id Record non valorizzato.";
                    return false;

                }
                // Regeneration uses the modify check and a full delete uses the cancel check. Both
                // go through IsModificabile with the same bforza.
                if (bRigenera)
                {
                    if (!IsFatturaElettronicaModificabile(this.ID_Record.Value, bforza, ref strError))
                    {
                        return false;
                    }
                }
                else
                {
                    if (!IsFatturaElettronicaCancellabile(this.ID_Record.Value, bforza, ref strError))
                    {
                        return false;
                    }
                }


                // 1 leggo Documento   se esiste il doc lo cancello
                FE_Consolle objDb = this.ValorizzaRecord();
                // The document keys are copied out first, because the row is deleted before the
                // document is looked up.
                var valChiaveRecordCategoria = objDb.ChiaveRecordCategoria;
                var valCodiceCategoria = objDb.CodiceCategoria;
                try
                {
                    // A full delete first removes every notification of the row. Regeneration
                    // keeps the notifications but marks them obsolete through
                    // ClsFE_Consolle_Notifiche.SetNotificheObsolete, and aborts before touching
                    // the row if that fails.
                    if (!bRigenera)
                    {
                        var objNotificaColl = FE_Consolle_Notifiche.GetByIdRecord(objDb.ID_Record,
                           true);
                        if (objNotificaColl != null)
                        {
                            foreach (var objNot in objNotificaColl)
                            {
                                objNot.Delete();
                            }
                        }
                    }
                    else
                    {
                       
                        if (!ClsFE_Consolle_Notifiche.SetNotificheObsolete(objDb.ID_Record.Value, ref strError))
                        {
                            return false;
                        }
                    }

                    
                    // The row is deleted before the document. If CancellaDocumento then fails, the
                    // row is already gone and false is returned with "Documento non cancellato."
                    objDb.Delete();
                }
                catch (Exception ex)
                {
                    strError = strError + "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                    return false;
                }
                // A row without document keys ends here, with success and a note in strError.
                if (valChiaveRecordCategoria == null || valCodiceCategoria == null)
                {
                    strError = strError + " E' stato cancellato il record della consolle che non aveva nessun documento associato.";
                    return true;
                }
                // cancello documento
               var  objdoc = ClsDocumento.GetDocumentoById(valCodiceCategoria.Value, valChiaveRecordCategoria.Value, false);
                // The linked document is deleted in regeneration mode as well.
                if (!objdoc.CancellaDocumento())
                {
                    strError = strError + "Documento non cancellato.";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Loads the rows whose ids are in ListIdConsolle, for the framework company, into a
        /// DataTable. On an exception, the full exception text replaces the content of Errore.
        /// </summary>
        public static bool GetAllCollectionConsolle(List<int> ListIdConsolle, ref DataTable dtElencoConsolle,
            ref string Errore)
        {

            try
            {
                dtElencoConsolle =
                    FE_Consolle.GetAllCollectionConsolle(ListIdConsolle, ClsFramework.CodiceDitta);
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                    return false;
            }
            
        }


        /// <summary>
        /// Filtered list for the framework company; top and the filters are passed unchanged to
        /// FE_Consolle.GetAllCollection. Unlike the name and message-id getters, an exception here
        /// returns null, so callers must check for it.
        /// </summary>
        public static ClsFE_Consolle_Collection GetAllCollection(int? top, List<ClsFiltroFatturaElettronica> filtriFeImpostati)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                var objColl = FE_Consolle.GetAllCollection(top, ClsFramework.CodiceDitta, filtriFeImpostati);

                if (objColl != null)
                {
                    foreach (var obj in objColl)
                    {
                        objRetColl.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objRetColl;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Unfiltered variant that reads by company through GetByCodiceDitta. It also returns null
        /// on an exception.
        /// </summary>
        public static ClsFE_Consolle_Collection GetAllCollection(int? top)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                var objColl = FE_Consolle.GetByCodiceDitta(ClsFramework.CodiceDitta, top);

                if (objColl != null)
                {
                    foreach (var obj in objColl)
                    {
                        objRetColl.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objRetColl;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Automatic variant: state ARC, and no manual-login marking.
        /// </summary>
        public static bool AggiornaConsolle(string DittaBf, string dittaZalveNix, ClsFE_TipoDocumento tipodocFe, ClsDocumento docAgg,  ref int idConsolle, ref string error)

        {
            return AggiornaConsolle(DittaBf, dittaZalveNix, tipodocFe, docAgg, false, "ARC", ref idConsolle, ref error);

        }

        /// <summary>
        /// Creates and inserts a new consolle row for docAgg; it never updates an existing one.
        /// Document keys, companies, generation time and state are set directly. Client, date,
        /// number, series and type come from the document's body values whose field number equals
        /// the one configured on tipodocFe, taking the first match. A missing IdDocumento or
        /// IdCategoria throws inside the try and returns false, with the message appended to error.
        /// </summary>
        public static bool AggiornaConsolle(string DittaBf, string dittaZalveNix, ClsFE_TipoDocumento tipodocFe, ClsDocumento docAgg,bool manuale, string Stato, ref int idConsolle, ref string error)
        {
            try
            {
                var objFeConsolle = new ClsFE_Consolle();
                objFeConsolle.ChiaveRecordCategoria = docAgg.IdDocumento.Value;
                objFeConsolle.CodiceCategoria = docAgg.IdCategoria.Value;
                objFeConsolle.CodiceDitta = DittaBf;
                objFeConsolle.CodiceDittaZalveNixormatica = dittaZalveNix;
                // DataGenerazioneXML records the local time at which the row is built.
                objFeConsolle.DataGenerazioneXML = DateTime.Now;
                objFeConsolle.StatoCodice = Stato;
                var nomeCampoNomeFileOriginale = "NomeFileOriginale";     // nome del campo nome file alla creazione
                // NomeFileOriginale is matched by field name rather than by a configured field
                // number. When no such field exists, the column stays null.
                var vcDocNomeFileOriginale = docAgg.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals(nomeCampoNomeFileOriginale));            // lo leggo
                if (vcDocNomeFileOriginale != null)
                {
                    objFeConsolle.NomeFileOriginale = vcDocNomeFileOriginale.Valore;  
                }

                // A null or non-positive field number means the column is not mapped, and it stays
                // null.
                if (tipodocFe.NumCampoDocCliente != null && tipodocFe.NumCampoDocCliente > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocCliente));
                    if (vc != null)
                    {
                        objFeConsolle.DocCliente = vc.Valore;
                    }
                }
                if (tipodocFe.NumCampoDocClienteRagioneSociale != null && tipodocFe.NumCampoDocClienteRagioneSociale > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocClienteRagioneSociale));
                    if (vc != null)
                    {
                        objFeConsolle.DocClienteRagioneSociale = vc.Valore;
                    }
                }
                if (tipodocFe.NumCampoDocData != null && tipodocFe.NumCampoDocData > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocData));
                    if (vc != null)
                    {
                        DateTime dtVal;
                        dtVal = new DateTime();
                        // The date is parsed with the current culture. Text that does not parse
                        // leaves DocData null without failing the insert.
                        if (DateTime.TryParse(vc.Valore, out dtVal)) 
                        {
                            objFeConsolle.DocData = dtVal;
                        }

                    }
                }
                if (tipodocFe.NumCampoDocNum != null && tipodocFe.NumCampoDocNum > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocNum));
                    if (vc != null)
                    {
                        objFeConsolle.DocNum = vc.Valore;
                    }
                }
                if (tipodocFe.NumCampoDocSerie != null && tipodocFe.NumCampoDocSerie > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocSerie));
                    if (vc != null)
                    {
                        objFeConsolle.DocSerie = vc.Valore;
                    }
                }
                if (tipodocFe.NumCampoDocTipo != null && tipodocFe.NumCampoDocTipo > 0)
                {
                    var vc = docAgg.ValoriCorpo.Find(x => (x.CorpoCat.NumCampo == tipodocFe.NumCampoDocTipo));
                    if (vc != null)
                    {
                        objFeConsolle.DocTipo = vc.Valore;
                    }
                }
                if (manuale)
                {
                    objFeConsolle.LoginModStatoManuale = ClsFramework.Login;
                    objFeConsolle.TipoArchiviazione = "M";
                }

                // On success, the new key, which Insert assigns as the maximum plus one, is
                // returned through idConsolle.
                if (objFeConsolle.Insert(ref error))
                {
                    idConsolle = objFeConsolle.ID_Record.Value;
                    return true;
                }
                error = error + "Errore in inserimento dati in consolle";
                return false;
            }
            catch (Exception ex)
            {
                error = error + "Errore in inserimento dati in consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Manual state change, allowed only for an administrator and only when the parameter
        /// permits it. ARC is refused for a signed document and FIR for an unsigned one; both need
        /// the document keys. The PA and SDI codes are then copied from the ClsFE_Stati row of the
        /// new state, and the record is saved through Update. The precondition failures replace
        /// Err, while Update appends to it.
        /// </summary>
        public bool CambioStato(string StatoCodice, ref string Err)
        {
            
            if (!ClsFramework.IsAmministratore)
            {
                Err = "Utente non abilitato, solo gli utenti BusinessFile con ruolo di amministratore possono fare questa operazione";
                return false;
            }
            if (!ClsParametri.getAbilitaModicheStatoFE())
            {
                Err = "Funzione non abilitata, il parametro BusinessFile che autorizza la modifica stato non è abilitato";
                return false;
            }
            // Codes are compared case-sensitively with the enum names, so a lowercase arc would
            // skip this check.
            if (StatoCodice == ClsFE_Stati.e_StatiFE.ARC.ToString())
            {
                // se stato PrimoStatoStandard,StatoFirmato allora nn posso mettere ArcSos
                if (CodiceCategoria != null && ChiaveRecordCategoria != null)
                {
                    var doc = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                    if (doc.IsFirmato)
                    {
                        Err = "Non è possibile modificare manualmente lo stato di archiviato.";
                        return false;
                    }
                }
                else
                {
                    Err = "Non è stato possibile trovare il documento.";
                    return false;
                }
            }
            
            if (StatoCodice == ClsFE_Stati.e_StatiFE.FIR.ToString())
            {
               
                if (CodiceCategoria != null && ChiaveRecordCategoria != null)
                {
                    var doc = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                    if (!doc.IsFirmato)
                    {
                        Err = "Il documento non è firmato, non è possibile cambiare lo stato.";
                        return false;
                    }
                }
                else
                {
                    Err = "Non è stato possibile trovare il documento.";
                    return false;
                }
            }
            
            // The new state's CodicePA and CodiceSdi overwrite StatoPA and StatoSDI.
            var objStaFe = ClsFE_Stati.GetByPk(StatoCodice);
            this.StatoPA = objStaFe.CodicePA;
            this.StatoSDI = objStaFe.CodiceSdi;
            this.StatoCodice = StatoCodice;
            // Going back to FIR or ARC clears the send data: the message id becomes an empty
            // string and both dates become null.
            if (this.StatoCodice == ClsFE_Stati.e_StatiFE.FIR.ToString() || this.StatoCodice == ClsFE_Stati.e_StatiFE.ARC.ToString())
            {
                this.U_MsgIdPec = "";
                this.DataInvioSdi = null;
                this.DataPresaInCaricoPA = null;
            }

            // For INV, SCA and AMC, only the PA take-over date is cleared; DataInvioSdi is kept.
            if (this.StatoCodice == ClsFE_Stati.e_StatiFE.INV.ToString() || this.StatoCodice == ClsFE_Stati.e_StatiFE.SCA.ToString() || this.StatoCodice ==ClsFE_Stati.e_StatiFE.AMC.ToString())
            {
                this.DataPresaInCaricoPA = null;
            }

            return this.Update(ref Err);
        }

        /// <summary>
        /// Returns a company's rows whose StatoDocEasy is among the listed values. When isPubbAmm
        /// is true, ConsegnatoDestinatario is also included. On an exception it returns whatever
        /// was added so far.
        /// </summary>
        public static ClsFE_Consolle_Collection LeggiFattureConsolleAggiornareStato(string codiceDitta, bool isPubbAmm)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                string[] stati = new string[] {} ;

                var objDb = new FE_Consolle_Query();
                if (isPubbAmm)
                {
                    stati = new string[] { "Attesa", "DaInviare", "InviatoSdI", "ConsegnatoDestinatario" };
                }
                else
                {
                    stati = new string[]{"Attesa","DaInviare","InviatoSdI"};
                }

                objDb.AddWhereUguale("CodiceDitta", codiceDitta);
                objDb.AddWhereIn("StatoDocEasy", stati);
                var objColl = objDb.GetCollection();
                if (objColl != null)
                {
                    foreach (var obj in objColl)
                    {
                        objRetColl.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objRetColl;
            }
            catch (Exception)
            {
                return objRetColl;
            }
        }
        public static ClsFE_Consolle_Collection LeggiTutteFattureConsolleAggiornareStato(string codiceDitta)
        {
            var objRetColl = new ClsFE_Consolle_Collection();
            try
            {
                // Single quotes are doubled because the company code is pasted into the SQL text.
                // A null code becomes empty.
                var codiceDittaSql = (codiceDitta ?? "").Replace("'", "''");
                // prendo le categorie coinvolte.
                var dt= global::TnetSql.ExecuteReader("Select Distinct '[P_' + Descrizione + ']' as NomeCategoria from FE_Consolle " +
                    " inner join TestataProspettiva on CodiceCategoria = Codice " +
                    " where CodiceDitta = '" + codiceDittaSql + "'");
                // Each row of the first query is a bracketed table name built as [P_ +
                // TestataProspettiva.Descrizione + ]. A description Fatture gives [P_Fatture].
                if (dt.Rows.Count>0)
                {
                    foreach (DataRow dr in dt.Rows)
                    {
                        var nomeCategoria = dr["NomeCategoria"].ToString();
                        // dt is reassigned here, but the foreach already holds the enumerator of
                        // the first result's Rows, so the outer loop still walks the category
                        // list. The inner query keeps the company's consolle rows whose linked
                        // category row has a non-empty [ID oggetto doceasy] column.
                        dt=global::TnetSql.ExecuteReader("Select A.ID_Record, A.NomeFileOriginale " +
                            " from FE_Consolle A " +
                            " inner join "+nomeCategoria+" B on A.ChiaveRecordCategoria = B.IdCampo "+
                            " where isnull(B.[ID oggetto doceasy], '') <> '' "+
                            "    and A.CodiceDitta = '"+codiceDittaSql+"'");
                        if (dt.Rows.Count > 0)
                        {
                            foreach (DataRow objDr in dt.Rows)
                            {
                                using (var objBfFe = new ClsFE_Consolle())
                                {
                                    // Only ID_Record and NomeFileOriginale are filled; the other
                                    // properties keep their defaults.
                                    objBfFe.ID_Record = Convert.ToInt32(objDr["ID_Record"]);
                                    objBfFe.NomeFileOriginale = Convert.ToString(objDr["NomeFileOriginale"]);
                                    objRetColl.Add(objBfFe);
                                }
                            }
                        }
                    }
                }
                return objRetColl;
            }
            catch (Exception)
            {
                return objRetColl;
            }
        }
        #endregion
    }
}

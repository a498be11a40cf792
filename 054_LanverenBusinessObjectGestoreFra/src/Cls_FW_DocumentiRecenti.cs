/*
 * Maps recent-document entries between a business object and the database entity
 * Model.DB.Entity.FW_DocumentiRecenti. Each entry is keyed by company code, login, category code
 * and field id. Insert, Update and Delete build a new entity from the current properties through
 * ValorizzaRecord and run the matching entity operation; failures come back through the ref string
 * rather than as exceptions. The static readers work the other way, turning each entity into a
 * business object through ValorizzaClasseByDB. InsertDocumentoRecente builds the entity straight
 * from a ClsDocumento's body values and the current framework user, then saves it with
 * SaveDocRecente.
 */
using System;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Holds one recent-document entry. Strings start as empty text, dates as null and numbers as
    /// 0, so a record built from an unset object carries those values.
    /// </summary>
    public class Cls_FW_DocumentiRecenti : Cls_Base
    {
        #region Variabili e Property
        private string _CodiceDitta = "";
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        private string _Login = "";
        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        private int _CodiceCategoria = 0;
        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        private int _IdCampo = 0;
        public int IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }

        private string _NomeFileOriginale = "";
        public string NomeFileOriginale
        {
            get { return _NomeFileOriginale; }
            set { _NomeFileOriginale = value; }
        }

        private string _PathFile = "";
        public string PathFile
        {
            get { return _PathFile; }
            set { _PathFile = value; }
        }

        private string _OperatoreCreatore = "";
        public string OperatoreCreatore
        {
            get { return _OperatoreCreatore; }
            set { _OperatoreCreatore = value; }
        }

        private Nullable<DateTime> _DataCreazione;
        public Nullable<DateTime> DataCreazione
        {
            get { return _DataCreazione; }
            set { _DataCreazione = value; }
        }

        private string _OperatoreUltimaModifica = "";
        public string OperatoreUltimaModifica
        {
            get { return _OperatoreUltimaModifica; }
            set { _OperatoreUltimaModifica = value; }
        }

        private Nullable<DateTime> _DataUltimaModifica;
        public Nullable<DateTime> DataUltimaModifica
        {
            get { return _DataUltimaModifica; }
            set { _DataUltimaModifica = value; }
        }

        private int _NumeroRevisione = 0;
        public int NumeroRevisione
        {
            get { return _NumeroRevisione; }
            set { _NumeroRevisione = value; }
        }

        private bool _FirmaDigitale = false;
        public bool FirmaDigitale
        {
            get { return _FirmaDigitale; }
            set { _FirmaDigitale = value; }
        }

        private string _TipoProtocollo = "";
        public string TipoProtocollo
        {
            get { return _TipoProtocollo; }
            set { _TipoProtocollo = value; }
        }

        private string _SerieProtocollo = "";
        public string SerieProtocollo
        {
            get { return _SerieProtocollo; }
            set { _SerieProtocollo = value; }
        }

        private int _NumeroProtocollo = 0;
        public int NumeroProtocollo
        {
            get { return _NumeroProtocollo; }
            set { _NumeroProtocollo = value; }
        }

        private string _Evento = "";
        public string Evento
        {
            get { return _Evento; }
            set { _Evento = value; }
        }

        private Nullable<DateTime> _Data;
        public Nullable<DateTime> Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        /// <summary>
        /// Anteprima is neither written by ValorizzaRecord nor filled by ValorizzaClasseByDB, so it
        /// holds only what a caller assigns.
        /// </summary>
        private byte[] _Anteprima = null;
        public byte[] Anteprima
        {
            get { return _Anteprima; }
            set { _Anteprima = value; }
        }

        /// <summary>
        /// DescrizioneCategoria is not mapped in either direction, so it holds only what a caller
        /// assigns.
        /// </summary>
        private string _descrizioneCategoria = "";
        public string DescrizioneCategoria
        {
            get { return _descrizioneCategoria; }
            set { _descrizioneCategoria = value; }
        }

        /// <summary>
        /// Composite text key built by ValorizzaClasseByDB. ValorizzaRecord does not send it to the
        /// entity, so changing it has no effect on what is stored.
        /// </summary>
        private string _Key = "";
        public string Key
        {
            get { return _Key; }
            set { _Key = value; }
        }
        #endregion

        const string NomeClasse = "Cls_FW_DocumentiRecenti";

        public Cls_FW_DocumentiRecenti() : base() { }
        public Cls_FW_DocumentiRecenti(Object senderPerGestore) : base(senderPerGestore) { }

        /// <summary>
        /// Copies the persisted properties into a new entity for Insert, Update and Delete. The
        /// bool FirmaDigitale becomes the text "S" when true and "N" when false. Anteprima,
        /// DescrizioneCategoria and Key are not copied.
        /// </summary>
        private Model.DB.Entity.FW_DocumentiRecenti ValorizzaRecord()
        {
            return new Model.DB.Entity.FW_DocumentiRecenti()
            {
                CodiceDitta = this.CodiceDitta,
                Login = this.Login,
                CodiceCategoria = this.CodiceCategoria,
                IdCampo = this.IdCampo,
                NomeFileOriginale = this.NomeFileOriginale,
                PathFile = this.PathFile,
                OperatoreCreatore = this.OperatoreCreatore,
                DataCreazione = this.DataCreazione,
                OperatoreUltimaModifica = this.OperatoreUltimaModifica,
                DataUltimaModifica = this.DataUltimaModifica,
                NumeroRevisione = this.NumeroRevisione,
                FirmaDigitale = this.FirmaDigitale ? "S" : "N",
                TipoProtocollo = this.TipoProtocollo,
                SerieProtocollo = this.SerieProtocollo,
                NumeroProtocollo = this.NumeroProtocollo,
                Evento = this.Evento,
                Data = this.Data
            };
        }

        /// <summary>
        /// Builds a business object from an entity row. Nullable integer columns fall back to 0
        /// when null. FirmaDigitale is true only for the exact text "S", so "s", "N" or null all
        /// read as false.
        /// </summary>
        private static Cls_FW_DocumentiRecenti ValorizzaClasseByDB(Model.DB.Entity.FW_DocumentiRecenti objDb)
        {
            Cls_FW_DocumentiRecenti newObj = new Cls_FW_DocumentiRecenti();
            newObj.CodiceDitta = objDb.CodiceDitta;
            newObj.Login = objDb.Login;
            newObj.CodiceCategoria = 0;
            if (objDb.CodiceCategoria != null)
            {
                newObj.CodiceCategoria = (int)objDb.CodiceCategoria;
            }
            newObj.IdCampo = 0;
            if (objDb.IdCampo != null)
            {
                newObj.IdCampo = (int)objDb.IdCampo;
            }
            newObj.NomeFileOriginale = objDb.NomeFileOriginale;
            newObj.PathFile = objDb.PathFile;
            newObj.OperatoreCreatore = objDb.OperatoreCreatore;
            newObj.DataCreazione = objDb.DataCreazione;
            newObj.OperatoreUltimaModifica = objDb.OperatoreUltimaModifica;
            newObj.DataUltimaModifica = objDb.DataUltimaModifica;
            newObj.NumeroRevisione = 0;
            if (objDb.NumeroRevisione != null)
            {
                newObj.NumeroRevisione = (int)objDb.NumeroRevisione;
            }
            newObj.FirmaDigitale = objDb.FirmaDigitale == "S" ? true : false;
            newObj.TipoProtocollo = objDb.TipoProtocollo;
            newObj.SerieProtocollo = objDb.SerieProtocollo;
            newObj.NumeroProtocollo = 0;
            if (objDb.NumeroProtocollo != null)
            {
                newObj.NumeroProtocollo = (int)objDb.NumeroProtocollo;
            }
            newObj.Evento = objDb.Evento;
            newObj.Data = objDb.Data;
            // Joins company, category and field id with underscores. For example, CodiceDitta
            // "01", category 5 and field 42 give "01_5_42"; a null category or field shows as 0.
            newObj.Key = newObj.CodiceDitta + "_" + newObj.CodiceCategoria.ToString() + "_" + newObj.IdCampo.ToString();
            return newObj;
        }

        /// <summary>
        /// Stores the current properties as a new row. On any exception it returns false and sets
        /// erroreRet to a prefixed message holding the full exception text; on success erroreRet is
        /// left untouched.
        /// </summary>
        public bool Insert(ref string erroreRet)
        {
            try
            {
                Model.DB.Entity.FW_DocumentiRecenti objDb = ValorizzaRecord();
                objDb.Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Same pattern as Insert, except that erroreRet receives the bare exception text with no
        /// prefix.
        /// </summary>
        public bool Update(ref string erroreRet)
        {
            try
            {
                Model.DB.Entity.FW_DocumentiRecenti objDb = ValorizzaRecord();
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Deletes using an entity rebuilt from the current properties. A failure returns false
        /// with a prefixed message in erroreRet.
        /// </summary>
        public bool Delete(ref string erroreRet)
        {
            try
            {
                Model.DB.Entity.FW_DocumentiRecenti objDb = ValorizzaRecord();
                objDb.Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns every stored row as a business object. A null result from the entity layer gives
        /// an empty collection, while an exception is logged through ClsException and gives null,
        /// so callers must check for null.
        /// </summary>
        public static Cls_FW_DocumentiRecenti_Collection GetAllCollection()
        {
            try
            {
                Model.DB.Entity.FW_DocumentiRecenti_Collection collectionDb = Model.DB.Entity.FW_DocumentiRecenti.GetAllCollection();
                Cls_FW_DocumentiRecenti_Collection newCollection = new Cls_FW_DocumentiRecenti_Collection();
                if (collectionDb != null)
                {
                    foreach (Model.DB.Entity.FW_DocumentiRecenti objDb in collectionDb.ToList<Model.DB.Entity.FW_DocumentiRecenti>())
                    {
                        newCollection.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return newCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Reads the recent documents of the framework's current company and login, taken from
        /// ClsFramework rather than from the instance properties. The result is capped by a
        /// customisation parameter.
        /// </summary>
        public static Cls_FW_DocumentiRecenti_Collection GetByDittaLogin()
        {
            try
            {

                string numeroLimiteString = "";
                int numeroLimite = 0;
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LimiteDocumentiRecentiDashboard, ClsFramework.CodiceDitta, ClsFramework.Login, out numeroLimiteString);
                // If the parameter is missing or not a valid integer, TryParse leaves numeroLimite
                // at 0, and that 0 is passed to the query unchanged.
                int.TryParse(numeroLimiteString, out numeroLimite);

                Model.DB.Entity.FW_DocumentiRecenti_Collection collectionDb = Model.DB.Entity.FW_DocumentiRecenti.GetByDittaLogin(ClsFramework.CodiceDitta, ClsFramework.Login, numeroLimite);
                Cls_FW_DocumentiRecenti_Collection newCollection = new Cls_FW_DocumentiRecenti_Collection();
                if (collectionDb != null)
                {
                    foreach (Model.DB.Entity.FW_DocumentiRecenti objDb in collectionDb.ToList<Model.DB.Entity.FW_DocumentiRecenti>())
                    {
                        Cls_FW_DocumentiRecenti nuovoObject = ValorizzaClasseByDB(objDb);
                        newCollection.Add(nuovoObject);
                    }
                }

                return newCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByDittaLogin");
                return null;
            }

        }

        /// <summary>
        /// Looks up one row by its four key parts. It returns null both when no row exists and when
        /// an exception was logged, so null alone does not tell the two cases apart.
        /// </summary>
        public static Cls_FW_DocumentiRecenti GetByPk(string _CodiceDitta, string _Login, int _CodiceCategoria, int _IdCampo)
        {
            try
            {
                Model.DB.Entity.FW_DocumentiRecenti objDb = Model.DB.Entity.FW_DocumentiRecenti.GetByPk((object)_CodiceDitta, (object)_Login, (object)_CodiceCategoria, (object)_IdCampo);

                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Records that the current user touched a document, with key data taken from the document
        /// and descriptive data from its body values, looked up by field name. Errors never reach
        /// the caller: they are logged and the method returns.
        /// </summary>
        public static void InsertDocumentoRecente(ClsStrutture.enumEventoLog _evento, ClsDocumento doc)
        {
            try
            {
                // A document with id 0, a null id or a null category is skipped silently. These
                // checks run before the casts to int below.
                if (doc.IdDocumento == 0)
                {
                    return;
                }

                if (doc.IdDocumento == null)
                {
                    return;
                }

                if (doc.IdCategoria == null)
                {
                    return;
                }

                int intValue = 0;


                // Each Find looks up a body value by its category name. If a name is absent, Find
                // returns null and reading Valore throws, which the catch turns into a log entry
                // with nothing saved. The two dates go through Convert.ToDateTime, so text that is
                // not a date aborts the save the same way.
                Model.DB.Entity.FW_DocumentiRecenti objDB = new Lanveren.Model.DB.Entity.FW_DocumentiRecenti()
                {
                    CodiceDitta = ClsFramework.CodiceDitta,
                    Login = ClsFramework.Login,
                    CodiceCategoria = (int)doc.IdCategoria,
                    IdCampo = (int)doc.IdDocumento,
                    NomeFileOriginale = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore,
                    PathFile = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore,
                    OperatoreCreatore = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreCreatore")).Valore,
                    DataCreazione = Convert.ToDateTime(doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataCreazione")).Valore.ToString()),
                    OperatoreUltimaModifica = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore,
                    DataUltimaModifica = Convert.ToDateTime(doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica")).Valore.ToString()),
                    NumeroRevisione = 0
                };

                intValue = 0;
                // An empty or unparsable revision value stays 0; for example "3" gives 3 and "3a"
                // gives 0. The field name here contains a space, unlike the names used in the
                // initializer.
                ValoriCorpoDocumento valNumRev = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione"));
                if (!string.IsNullOrEmpty(valNumRev.Valore)) int.TryParse(valNumRev.Valore, out intValue);
                objDB.NumeroRevisione = intValue;

                // FirmaDigitale is copied as raw text, so it reads back as true only if the body
                // value is exactly "S".
                objDB.FirmaDigitale = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale")).Valore;
                objDB.SerieProtocollo = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore;
                objDB.TipoProtocollo = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore;

                intValue = 0;
                // The protocol number follows the same rule as the revision number: empty or
                // unparsable text gives 0.
                ValoriCorpoDocumento valNumProt = doc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo"));
                if (!string.IsNullOrEmpty(valNumProt.Valore)) int.TryParse(valNumProt.Valore, out intValue);
                objDB.NumeroProtocollo = intValue;

                // The event is stored by its enum name, and the time is the local clock at the
                // moment of saving.
                objDB.Evento = _evento.ToString();
                objDB.Data = DateTime.Now;

                // Saves through the entity's SaveDocRecente, not through Insert as the instance
                // method does.
                objDB.SaveDocRecente();
            }
            catch (Exception ex)
            {
                // Logs under the method name and swallows the exception, so the caller gets no
                // signal that the entry was not saved.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InsertDocumentoRecente");
            }

        }

    }
}

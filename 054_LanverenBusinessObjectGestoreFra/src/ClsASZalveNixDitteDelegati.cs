/*
 * Moves delegate records between the AS_ZalveNix_DitteDelegati data layer and business objects.
 * The static loaders fetch data-layer rows and convert each through GetDB, while Insert, Update
 * and Delete build a new record with ValorizzaRecordByDB and call the matching method on it.
 * Validation applies only when a delegate id is set, and then both validity dates are required.
 * The dates can also be read and written as strings through the _Str properties, and the NN_
 * properties give non-nullable values for callers that cannot handle null. Caught errors are
 * logged through ClsException.GestException and turned into null, 0 or false.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Business object for one delegate assigned to a company, with the dates bounding the
    /// delegation; it copies to and from the AS_ZalveNix_DitteDelegati record.
    /// </summary>
    public class ClsASZalveNixDitteDelegati : Cls_Base
    {
        
        public static System.Object senderStatico;
        private const string NomeClasse = "ClsASZalveNixDitteDelegati";  
        private string _CodiceAnagrafeDittaImprInf;
        private System.Nullable<int> _IdDelegato;
        private System.Nullable<DateTime> _DtInizioValDelegato;
        private System.Nullable<DateTime> _DtFineValDelegato;

        public ClsASZalveNixDitteDelegati() { }
        public ClsASZalveNixDitteDelegati(object sender): base(sender) { }

        public string CodiceAnagrafeDittaImprInf
        {
            set { _CodiceAnagrafeDittaImprInf = value; }

            get { return _CodiceAnagrafeDittaImprInf; }

        }
        public System.Nullable<int> IdDelegato
        {
            set { _IdDelegato = value; }

            get { return _IdDelegato; }

        }
        public System.Nullable<DateTime> DtInizioValDelegato
        {
            set { _DtInizioValDelegato = value; }

            get { return _DtInizioValDelegato; }

        }

        /// <summary>
        /// Gives a string view of the start date: the getter formats it with
        /// TnetConvert.ToDataString and the setter parses it with TnetConvert.ToDatetimeOrNull.
        /// Both write the same field as DtInizioValDelegato, so the two properties always agree.
        /// </summary>
        public string DtInizioValDelegato_Str
        {
            get { return TnetConvert.ToDataString(_DtInizioValDelegato); }
            set { _DtInizioValDelegato = TnetConvert.ToDatetimeOrNull(value); }
        }
        public System.Nullable<DateTime> DtFineValDelegato
        {
            set { _DtFineValDelegato = value; }

            get { return _DtFineValDelegato; }
        }

        /// <summary>
        /// Does the same string round trip for the end date; setting either this property or
        /// DtFineValDelegato changes the single backing field.
        /// </summary>
        public string DtFineValDelegato_Str
        {
            get { return TnetConvert.ToDataString(_DtFineValDelegato); }
            set { _DtFineValDelegato = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// A null _IdDelegato is boxed to a null object, which Convert.ToInt32 turns into 0, and
        /// the catch also returns 0. So 0 means no delegate here, and Valida relies on that.
        /// </summary>
        public int NN_IdDelegato
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_IdDelegato);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// A null start date reaches Convert.ToDateTime as a null object and comes back as
        /// DateTime.MinValue. The 1 January 1900 value is returned only if the conversion throws.
        /// </summary>
        public System.DateTime NN_DtInizioValDelegato
        {
            get
            {
                try
                {
                    return System.Convert.ToDateTime(_DtInizioValDelegato);
                }
                catch
                {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Uses the same conversion for the end date: DateTime.MinValue for null, and 1 January
        /// 1900 only when the conversion throws.
        /// </summary>
        public System.DateTime NN_DtFineValDelegato
        {
            get
            {
                try
                {
                    return System.Convert.ToDateTime(_DtFineValDelegato);
                }
                catch
                {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Looks up one row by company code and delegate id, both passed to the data layer as
        /// objects. A missing row and a caught failure both give null.
        /// </summary>
        public static ClsASZalveNixDitteDelegati GetByPk(object par_CodiceDitta, object par_IdDelegato)
        {
            try
            {
                AS_ZalveNix_DitteDelegati BOTable;
                BOTable = AS_ZalveNix_DitteDelegati.GetByPk(par_CodiceDitta, par_IdDelegato);
                if (BOTable != null)
                    return GetDB(BOTable);
                else
                    return null;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        /// <summary>
        /// Returns -1 when Valida fails and 0 when an exception is caught; otherwise it passes back
        /// the record's Insert result.
        /// </summary>
        public int Insert()
        {
            try
            {
                if (Valida() == false)
                    return -1;
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Insert");
                return 0;
            }
        }
        /// <summary>
        /// Uses the same return values as Insert: -1 after failed validation, 0 after a caught
        /// exception, otherwise the record's Update result.
        /// </summary>
        public int Update()
        {
            try
            {
                if (Valida() == false)
                    return -1;

                return ValorizzaRecordByDB().Update();   
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return 0;
            }
        }
        /// <summary>
        /// No Valida call runs before deleting, so a record without dates can still be deleted. A
        /// caught exception gives 0.
        /// </summary>
        public int Delete()
        {
            try
            {
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Delete");
                return 0;
            }
        }

        /// <summary>
        /// The date checks apply only when NN_IdDelegato is not 0. For example, IdDelegato = 5 with
        /// a start date but a null end date logs the end-date message and returns false, while a
        /// null IdDelegato becomes 0 and passes with no dates at all. The start date is checked
        /// first, so when both dates are missing only its message is logged. The two dates are
        /// never compared with each other.
        /// </summary>
        public bool Valida()
        {
            try
            {
                if (NN_IdDelegato != 0)
                {
                    if (DtInizioValDelegato.HasValue == false)
                    {
                        ClsException.GestException("La Data Inizio Validità delegato è obbligatoria", enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                    if (DtFineValDelegato.HasValue == false)
                    {
                        ClsException.GestException("La Data Fine Validità delegato è obbligatoria", enumErrorType.ERRORE, "Valida");
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // This overload takes the exception object rather than its text; execution then
                // falls through to the final return false.
                ClsException.GestException(ex, enumErrorType.ERRORE, "Valida");
            }
            return false;
        }

        public bool IsDelegatoAssociatoADitta()
        {
            return true;
        }
        
        /// <summary>
        /// Builds a new data-layer record from the four current values on each call; the data
        /// layer's Insert, Update or Delete then works on that copy.
        /// </summary>
        private Lanveren.Model.DB.AS_ZalveNix_DitteDelegati ValorizzaRecordByDB()
        {
            try
            {
                return new Lanveren.Model.DB.AS_ZalveNix_DitteDelegati()
                   {
                      IdDelegato = this.IdDelegato ,
                                        
                      CodiceAnagrafeDittaImprInf = this.CodiceAnagrafeDittaImprInf ,
                                        
                      DtInizioValDelegato = this.DtInizioValDelegato ,
                                        
                      DtFineValDelegato = this.DtFineValDelegato 
                                        
                   };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValorizzaRecordByDB");
                return null;
            }
        }

        /// <summary>
        /// Gets the rows for one delegate id. An empty list comes back when the data layer returns
        /// null or no rows, and null only after a logged exception.
        /// </summary>
        public static ClsASZalveNixDitteDelegati_Collection GetByIdDelegato(int IdDelegato)
        {
            try
            {
                Lanveren.Model.DB.AS_ZalveNix_DitteDelegati_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_ZalveNix_DitteDelegati.GetByIdDelegato(IdDelegato);

                ClsASZalveNixDitteDelegati_Collection TmpCollection = new ClsASZalveNixDitteDelegati_Collection();
                if (TmpCollection != null)
                { 
                    if (Coll != null)
                    { 
                        foreach (Lanveren.Model.DB.AS_ZalveNix_DitteDelegati BOTableElement in Coll)
                        {
                            TmpCollection.Add(GetDB(BOTableElement));
                        }            
                    }
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByIdDelegato");
                return null;
            }
        }

        /// <summary>
        /// Applies the same conversion to all delegates of one company code, which is passed to the
        /// data layer as an object; an empty list means no rows and null means a logged error.
        /// </summary>
        public static ClsASZalveNixDitteDelegati_Collection GetByCodiceDittaAS(object CodiceDittaAS)
        {
            try
            {
                Lanveren.Model.DB.AS_ZalveNix_DitteDelegati_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_ZalveNix_DitteDelegati.GetByCodiceDittaAS(CodiceDittaAS);

                ClsASZalveNixDitteDelegati_Collection TmpCollection = new ClsASZalveNixDitteDelegati_Collection();                
                if (Coll != null)
                { 
                    foreach (Lanveren.Model.DB.AS_ZalveNix_DitteDelegati BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetDB(BOTableElement));
                    }            
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCodiceDittaAS");
                return null;
            }
        }
        
        /// <summary>
        /// Converts every row of the table through GetDB. An error while loading or converting
        /// gives null, not a partial list.
        /// </summary>
        public static ClsASZalveNixDitteDelegati_Collection GetAllCollection()
        {
            try
            {
                Lanveren.Model.DB.AS_ZalveNix_DitteDelegati_Collection Coll;                
                Coll = Lanveren.Model.DB.AS_ZalveNix_DitteDelegati.GetAllCollection();

                ClsASZalveNixDitteDelegati_Collection TmpCollection = new ClsASZalveNixDitteDelegati_Collection();
                if (TmpCollection != null)
                { 
                    foreach (Lanveren.Model.DB.AS_ZalveNix_DitteDelegati BOTableElement in Coll)
                    {
                        TmpCollection.Add(GetDB(BOTableElement));
                    }            
                }
                return TmpCollection;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }
        
        /// <summary>
        /// Copies the four columns of one data-layer record. A null record throws on the first
        /// access and returns null after logging.
        /// </summary>
        private static ClsASZalveNixDitteDelegati GetDB(Lanveren.Model.DB.AS_ZalveNix_DitteDelegati BOTable)
        {
            try
            {
                return new ClsASZalveNixDitteDelegati()
                   {
                      IdDelegato = BOTable.IdDelegato ,
                                        
                      CodiceAnagrafeDittaImprInf = BOTable.CodiceAnagrafeDittaImprInf ,
                                        
                      DtInizioValDelegato = BOTable.DtInizioValDelegato ,
                                        
                      DtFineValDelegato = BOTable.DtFineValDelegato 
                                        
                   };
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDB");
                return null;
            }
        }
    }

    /// <summary>
    /// A list of delegate objects that also carries a paging total kept apart from Count; the
    /// loaders above leave it at 0.
    /// </summary>
    [Serializable()]
    public class ClsASZalveNixDitteDelegati_Collection : System.Collections.Generic.List<ClsASZalveNixDitteDelegati>
    {
        private int _totaleRighePerPaginazione;
        public ClsASZalveNixDitteDelegati_Collection() { }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

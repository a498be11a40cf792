/*
 * Wraps rows of the FE_Stati table as ClsFE_Stati objects for electronic invoice states. Every
 * static reader fetches FE_Stati model rows and converts each one through ValorizzaClasseByDB.
 * That conversion turns the "S"/"N" flag columns into booleans and, for the state coded RIF, lets
 * a customization parameter override the DocEasy deletion flag. Single lookups return null, "" or
 * false when the row is missing or when an exception is logged through ClsException. Collection
 * readers return an empty list for no rows and null on error, while GetAllCollectionDataTable
 * returns the model's DataTable unconverted and reports errors through its ref string.
 */
using System;
using System.Data;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsFE_Stati : Cls_Base
    {
        /// <summary>
        /// Codici degli stati della fattura elettronica (colonna Codice di FE_Stati).
        /// </summary>
        public enum e_StatiFE
        {
            INV,
            FIR,
            ARC,
            SCA,
            AMC,
        }

        private string _codice;
        private string _descr;
        private int? _order;
        private string _IsSdi;
        private string _IsPa;
        private string _CodiceSdi;
        private string _CodicePA;
        /// <summary>
        /// Defaults to false, so a freshly built object reads as not regenerable;
        /// ValorizzaClasseByDB always overwrites it from the S/N column.
        /// </summary>
        private bool _FeRigenerabile = false;

        private string _StatodocEasy;
        private bool _IsCancellabileDocEasy=false;

        private const string NomeClasse = "ClsFE_Stati";

        #region " Proprietà "

        //-------- Classe Modello -------------
        public string codice { get => _codice; set => _codice = value; }
        public string descr { get => _descr; set => _descr = value; }
        public int? order { get => _order; set => _order = value; }
        public string IsSdi { get => _IsSdi; set => _IsSdi = value; }
        public string IsPa { get => _IsPa; set => _IsPa = value; }
        public string CodiceSdi { get => _CodiceSdi; set => _CodiceSdi = value; }
        public string CodicePA { get => _CodicePA; set => _CodicePA = value; }
        public bool FeRigenerabile { get => _FeRigenerabile; set => _FeRigenerabile = value; }
        public bool IsCancellabileDocEasy { get => _IsCancellabileDocEasy; set => _IsCancellabileDocEasy = value; }
        public string StatodocEasy { get => _StatodocEasy; set => _StatodocEasy = value; }

        #endregion

        #region " Metodi "

        public ClsFE_Stati()
        {
            //Eseguo costruttore della classe ClsBase
        }

        public ClsFE_Stati(Object senderPerGestore) : base(senderPerGestore)
        {
            //Eseguo costruttore della classe ClsBase
        }

        /// <summary>
        /// Builds an FE_Stati model row from this object's properties, the reverse of
        /// ValorizzaClasseByDB.
        /// </summary>
        private FE_Stati ValorizzaRecord()
        {
            FE_Stati objRet = new FE_Stati();
            objRet.codice = this.codice;
            objRet.descr = this.descr;
            objRet.order = this.order;
            objRet.IsSdi = this.IsSdi;
            objRet.IsPa = this.IsPa;
            objRet.CodicePA = this.CodicePA;
            objRet.CodiceSdi = this.CodiceSdi;
            // Booleans go back to the column's one-letter form: true is written as "S" and false
            // as "N", never null.
            objRet.FeRigenerabile = (this.FeRigenerabile == true ? "S" : "N");
            objRet.IsCancellabileDocEasy = (this.IsCancellabileDocEasy == true ? "S" : "N");
            objRet.StatodocEasy = this.StatodocEasy;            

            return objRet;
        }

        /// <summary>
        /// Converts one model row into a new ClsFE_Stati, copying text and order fields as they are
        /// and mapping the flag columns to booleans; all public readers in this class go through
        /// it.
        /// </summary>
        private static ClsFE_Stati ValorizzaClasseByDB(FE_Stati objDb)
        {
            ClsFE_Stati objRet = new ClsFE_Stati();

            objRet.codice = objDb.codice;
            objRet.descr = objDb.descr;
            objRet.order = objDb.order;
            objRet.IsSdi = objDb.IsSdi;
            objRet.IsPa = objDb.IsPa;
            objRet.CodicePA = objDb.CodicePA;
            objRet.CodiceSdi = objDb.CodiceSdi;
           
            // Only an exact "S" counts as true, so "N", lowercase "s", null or any other value all
            // give false.
            objRet.FeRigenerabile = (objDb.FeRigenerabile=="S"? true : false);
            objRet.IsCancellabileDocEasy = (objDb.IsCancellabileDocEasy == "S" ? true : false);

            //Prendo dai parametri
            if (objDb.codice.ToUpper().Trim() == "RIF")
            {
                string valore = "";
                // For the RIF state, compared after ToUpper and Trim so " rif " also matches, the
                // deletion flag from the row is replaced by the
                // FatturaPA_PermettiCancellazioneDocEasyDaRifiutate parameter for the current
                // company and login. When GetValore returns false the row's value stays; a found
                // value other than "S" sets the flag to false.
                if (ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.FatturaPA_PermettiCancellazioneDocEasyDaRifiutate, ClsFramework.CodiceDitta, ClsFramework.Login, out valore))
                {
                    objRet.IsCancellabileDocEasy = (valore == "S" ? true : false);
                }
            }

            objRet.StatodocEasy = objDb.StatodocEasy;

            return objRet;
        }

        /// <summary>
        /// Looks the state up by its DocEasy state code instead of by codice and reports whether
        /// documents in it may be deleted; a missing row or any exception gives false.
        /// </summary>
        public static bool IsFECancellabileDocEasy(string par_StatodocEasy)
        {
            try
            {
                FE_Stati objRet = FE_Stati.GetByPkDocEasy(par_StatodocEasy);
                if (objRet != null)
                {
                    // Going through ValorizzaClasseByDB rather than reading the column directly
                    // means the RIF parameter override also applies here.
                    return ValorizzaClasseByDB(objRet).IsCancellabileDocEasy;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsFECancellabileDocEasy");
                return false;
            }
        }

        /// <summary>
        /// Returns "" both when no state has this code and when GetByPk failed, because GetByPk
        /// returns null in both cases.
        /// </summary>
        public static string GetDescrizioneStato(string codice)
        {
            ClsFE_Stati objRet = GetByPk(codice);
            if (objRet!=null)
            {
                return objRet.descr;
            }
            return "";
        }

        /// <summary>
        /// Returns null either when no row matches or when an exception was logged, so a null
        /// result does not tell the caller which one happened.
        /// </summary>
        public static ClsFE_Stati GetByPk(string codice)
        {
            try
            {
                FE_Stati objRet = FE_Stati.GetByPk(codice);
                if (objRet != null)
                {
                    return ValorizzaClasseByDB(objRet);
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
        /// An empty collection means no rows, while null means an exception was logged; callers
        /// iterating the result need to handle both.
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollection()
        {
            try
            {
                FE_Stati_Collection col = FE_Stati.GetAllCollection();
                ClsFE_Stati_Collection objRet = new ClsFE_Stati_Collection();
                if (col != null)
                {
                    foreach (FE_Stati item in col)
                    {
                        objRet.Add(ValorizzaClasseByDB(item));
                    }
                }
                return objRet;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        /// <summary>
        /// Same conversion as GetAllCollection, but over the rows returned by
        /// FE_Stati.GetCollectionIsPA.
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollectionPa()
        {
            try
            {
                FE_Stati_Collection col = FE_Stati.GetCollectionIsPA();
                ClsFE_Stati_Collection objRet = new ClsFE_Stati_Collection();
                if (col != null)
                {
                    foreach (FE_Stati item in col)
                    {
                        objRet.Add(ValorizzaClasseByDB(item));
                    }
                }
                return objRet;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionPa");
                return null;
            }
        }

        /// <summary>
        /// Same pattern, over the rows FE_Stati.GetCollectionIsStatoRigenerabile returns.
        /// </summary>
        public static ClsFE_Stati_Collection GetCollectionIsStatoRigenerabile()
        {
            try
            {
                FE_Stati_Collection col = FE_Stati.GetCollectionIsStatoRigenerabile();
                ClsFE_Stati_Collection objRet = new ClsFE_Stati_Collection();
                if (col != null)
                {
                    foreach (FE_Stati item in col)
                    {
                        objRet.Add(ValorizzaClasseByDB(item));
                    }
                }
                return objRet;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCollectionIsStatoRigenerabile");
                return null;
            }
        }

        /// <summary>
        /// Same pattern, over the rows FE_Stati.GetCollectionIsSDI returns.
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollectionSDI()
        {
            try
            {
                FE_Stati_Collection col = FE_Stati.GetCollectionIsSDI();
                ClsFE_Stati_Collection objRet = new ClsFE_Stati_Collection();
                if (col != null)
                {
                    foreach (FE_Stati item in col)
                    {
                        objRet.Add(ValorizzaClasseByDB(item));
                    }
                }
                return objRet;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollectionSDI");
                return null;
            }
        }

        public static bool GetAllCollectionDataTable(ref DataTable dtElencoStati, ref string errore)
        {
            try
            {
                // The table is not passed through ValorizzaClasseByDB, so the flags keep their
                // column form and the RIF parameter override is not applied.
                dtElencoStati = FE_Stati.GetAllCollectionDataTable();
                return true;
            }
            catch (Exception ex)
            {
                // Nothing is logged here: the full exception text goes to errore and the false
                // return is the only failure signal.
                errore = ex.ToString();
                return false;
            }
        }


        #endregion
    }
}

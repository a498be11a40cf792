/*
 * Maps a folder-set record between this business object and Model.DB.NSO_Cartelle and runs its
 * persistence. Writes go through ValorizzaRecord, which copies the properties into a new model
 * record. Reads go through ValorizzaClasseByDB, which copies the values back and unwraps the
 * nullable id and impersonation flag. Insert, Update and Delete report failures through an out
 * string instead of ClsException, and none of them calls Valida, so the caller must validate
 * first. The static queries log exceptions and return null, or an empty collection when the model
 * returns nothing.
 */
using System;
using System.Collections.Generic;
using Utility = Lanveren.BusinessObject.Utilities.Utility;


namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Folder set used to exchange electronic purchase orders: input, output, output-with-errors
    /// and log paths, tied to a company by DittaZalveNix.
    /// </summary>
    public class ClsNso_Cartelle : Cls_Base
    {
        private int _idNsoCartella;
        private string _DittaZalveNix;
        private string _DescrizionePathCartella;
        private string _PathCartella_In;
        private string _PathCartella_Out;
        private string _PathCartella_Out_Err;
        private string _PathCartella_Log;
        /// <summary>
        /// Stored as a plain bool here. The model's nullable flag is unwrapped when the record is
        /// read.
        /// </summary>
        private bool _IsImpersonate;
        private bool _IsNew;

        public int IdNsoCartella { get { return _idNsoCartella; } set { _idNsoCartella = value; } }
        public string DittaZalveNix { get { return _DittaZalveNix; } set { _DittaZalveNix = value; } }
        public string DescrizionePathCartella { get { return _DescrizionePathCartella; } set { _DescrizionePathCartella = value; } }
        public string PathCartella_In { get { return _PathCartella_In; } set { _PathCartella_In = value; } }
        public string PathCartella_Out { get { return _PathCartella_Out; } set { _PathCartella_Out = value; } }
        public string PathCartella_Out_Err { get { return _PathCartella_Out_Err; } set { _PathCartella_Out_Err = value; } }
        public string PathCartella_Log { get { return _PathCartella_Log; } set { _PathCartella_Log = value; } }
        public bool IsImpersonate { get { return _IsImpersonate; } set { _IsImpersonate = value; } }
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }


        /// <summary>
        /// Costruttore di default
        /// </summary>
        public ClsNso_Cartelle() { }

        public ClsNso_Cartelle(Object senderPerGestore) : base(senderPerGestore) { }

        /// <summary>
        /// Builds a new record on every call, with every property copied as is, including
        /// IdNsoCartella and IsNew.
        /// </summary>
        private Model.DB.NSO_Cartelle ValorizzaRecord()
        {
            Model.DB.NSO_Cartelle Obj = new Model.DB.NSO_Cartelle();
            Obj.idNsoCartella = this.IdNsoCartella;
            Obj.DittaZalveNix = this.DittaZalveNix;
            Obj.DescrizionePathCartella = this.DescrizionePathCartella;
            Obj.PathCartella_In = this.PathCartella_In;
            Obj.PathCartella_Out = this.PathCartella_Out;
            Obj.PathCartella_Out_Err = this.PathCartella_Out_Err;
            Obj.PathCartella_Log = this.PathCartella_Log;
            Obj.IsImpersonate = this.IsImpersonate;
            Obj.IsNew = this.IsNew;

            return Obj;
        }

        private static ClsNso_Cartelle ValorizzaClasseByDB(Model.DB.NSO_Cartelle objDb)
        {
            ClsNso_Cartelle Obj = new ClsNso_Cartelle();
            // Both .Value calls throw if the column is null. Inside GetByPk or the collection
            // methods, that makes the whole result null.
            Obj.IdNsoCartella = objDb.idNsoCartella.Value;
            Obj.DittaZalveNix = objDb.DittaZalveNix;
            Obj.DescrizionePathCartella = objDb.DescrizionePathCartella;
            Obj.PathCartella_In = objDb.PathCartella_In;
            Obj.PathCartella_Out = objDb.PathCartella_Out;
            Obj.PathCartella_Out_Err = objDb.PathCartella_Out_Err;
            Obj.PathCartella_Log = objDb.PathCartella_Log;
            Obj.IsImpersonate = objDb.IsImpersonate.Value;
            Obj.IsNew = objDb.IsNew;

            return Obj;
        }

        /// <summary>
        /// Metodo di validazione dati utente
        /// </summary>
        public Boolean Valida(out string err)
        {
            Boolean ret = true;
            err = "";

            if (string.IsNullOrEmpty(this.PathCartella_In))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.enumErrore.NsoCartellePathCartelleInMancante) + Environment.NewLine;
                ret = false;

            }

            if (string.IsNullOrEmpty(this.PathCartella_Out))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.enumErrore.NsoCartellePathCartelleOutMancante) + Environment.NewLine;
                ret = false;

            }

            if (string.IsNullOrEmpty(this.PathCartella_Out_Err))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.enumErrore.NsoCartellePathCartelleErroriMancante) + Environment.NewLine;
                ret = false;

            }

            if (string.IsNullOrEmpty(this.PathCartella_Log))
            {
                err += Utility.clsErrori.GetErrorDescription(Utility.enumErrore.NsoCartellePathCartelleLogMancante) + Environment.NewLine;
                ret = false;

            }


            return ret;
        }

        public Boolean Insert(out string err)
        {
            err = "";
            try
            {
                Model.DB.NSO_Cartelle Obj = this.ValorizzaRecord();
                // The new id is whatever GetMaxCodice returns, used without adjustment. The
                // object's own IdNsoCartella is ignored and is not updated afterwards.
                Obj.idNsoCartella = Model.DB.NSO_Cartelle.GetMaxCodice();
                // The model's return value is discarded. Success here means only that no exception
                // was thrown.
                Obj.Insert();

                return true;
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
            }
            return false;
        }


        public int Update(out string err)
        {
            err = "";
            try
            {
                Model.DB.NSO_Cartelle Obj = this.ValorizzaRecord();
                // Returns the model Update result as it comes, or -1 with the exception text in
                // err.
                return Obj.Update();
            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return -1;
            }
        }

        public Boolean Delete(out string err)
        {
            try
            {
                err = "";
                Model.DB.NSO_Cartelle Obj = this.ValorizzaRecord();
                // As with Insert, true means only that Delete did not throw.
                Obj.Delete();

                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
            }
            return false;
        }


        public static ClsNso_Cartelle GetByPk(int id)
        {
            try
            {
                Model.DB.NSO_Cartelle objDb = Model.DB.NSO_Cartelle.GetByPk(id);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }

                return null;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetByPk");
                return null;
            }
        }

        public static ClsNso_Cartelle_Collection GetAllCollection()
        {
            try
            {
                // Reads all folder sets for every company.
                Model.DB.NSO_Cartelle_Collection CollDb = Model.DB.NSO_Cartelle.GetAllCollection();
                ClsNso_Cartelle_Collection CollCls = new ClsNso_Cartelle_Collection();
                if (CollDb != null)
                {
                    foreach (Model.DB.NSO_Cartelle objDb in CollDb)
                    {
                        CollCls.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return CollCls;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        public static ClsNso_Cartelle_Collection GetAllCollectionByDittaZalveNix(string dittaZalveNix)
        {
            try
            {
                // Same as GetAllCollection, but limited to the given DittaZalveNix. A company with
                // no folder sets gets an empty collection.
                Model.DB.NSO_Cartelle_Collection CollDb = Model.DB.NSO_Cartelle.GetAllCollectionByDittaZalveNix(dittaZalveNix);
                ClsNso_Cartelle_Collection CollCls = new ClsNso_Cartelle_Collection();
                if (CollDb != null)
                {
                    foreach (Model.DB.NSO_Cartelle objDb in CollDb)
                    {
                        CollCls.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return CollCls;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "GetAllCollectionByDittaZalveNix");
                return null;
            }
        }

    }


    #region "Collection"

    /// <summary>
    /// Rappresenta la collection degli oggetti della classe ClsNso_Cartelle
    /// </summary>
    [Serializable()]
    public class ClsNso_Cartelle_Collection : List<ClsNso_Cartelle>
    {
        private int _totaleRighePerPaginazione;

        public ClsNso_Cartelle_Collection() { }

        /// <summary>
        /// None of the methods shown here set this value, so it stays 0 unless a caller assigns it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
    #endregion
}

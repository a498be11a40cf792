/*
 * Maps Outlook email types to categories, with a flag that marks a category as the default for
 * manual filing. ClsOutlook_Mappatura_Testata converts to the record
 * Lanveren.Model.DB.Outlook_Mappatura_Testata through ValorizzaRecord, and back through
 * ValorizzaClasseByDB. ValorizzaClasseByDB also fills Descrizione with the category name from
 * ClsCategoria. A mapping is identified by the pair Codicecategoria and TipoEmail. Insert and
 * Delete return their error text through an out parameter instead of reporting it to ClsException,
 * while Update and the lookups report it to ClsException. On failure the lookups return null.
 */
#region Using

using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

#endregion Using

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsOutlook_Mappatura_Testata : Cls_Base
    {
        #region variabili private

        int _Codicecategoria;
        string _Descrizione;
        string _TipoEmail;
        /// <summary>
        /// Stored in the database as "S" or "N" rather than as a boolean.
        /// </summary>
        bool _DefaultArchiviazioneManuale = false;
        private const string NomeClasse = "ClsOutlook_Mappatura_Testata";

        #endregion variabili private

        #region Proprietà

        public int Codicecategoria
        {
            get { return _Codicecategoria; }
            set { _Codicecategoria = value; }
        }

        public string TipoEmail
        {
            get { return _TipoEmail; }
            set { _TipoEmail = value; }
        }

        public bool DefaultArchiviazioneManuale
        {
            get { return _DefaultArchiviazioneManuale; }
            set { _DefaultArchiviazioneManuale = value; }
        }

        ///<summary>
        ///Rappresenta la categoria Velvonex
        ///</summary>
        public string Descrizione
        {
            // Filled only when loading from the database, and never written back by
            // ValorizzaRecord.
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        #endregion Proprietà

        #region Costruttori

        /// <summary>
        /// Implicitly calls the parameterless Cls_Base constructor.
        /// </summary>
        public ClsOutlook_Mappatura_Testata()
        {
        }

        public ClsOutlook_Mappatura_Testata(Object senderPerGestore) : base(senderPerGestore)
        {
        }

        #endregion Costruttori

        #region metodi di uso interno

        private Lanveren.Model.DB.Outlook_Mappatura_Testata ValorizzaRecord()
        {
            // Converts the boolean flag to "S" or "N" for storage; Descrizione is left out.
            Lanveren.Model.DB.Outlook_Mappatura_Testata obj = new Model.DB.Outlook_Mappatura_Testata()
            {
                Codicecategoria = Codicecategoria,
                TipoEmail = TipoEmail,
                DefaultArchiviazioneManuale = DefaultArchiviazioneManuale ? "S" : "N"
            };
            return obj;
        }

        private static ClsOutlook_Mappatura_Testata ValorizzaClasseByDB(Lanveren.Model.DB.Outlook_Mappatura_Testata objDb)
        {
            ClsOutlook_Mappatura_Testata outClasse = new ClsOutlook_Mappatura_Testata();
            outClasse.Codicecategoria = objDb.Codicecategoria.Value;
            outClasse.TipoEmail = objDb.TipoEmail;
            // Only the exact string "S" gives true; "N", null or any other value gives false.
            outClasse.DefaultArchiviazioneManuale = objDb.DefaultArchiviazioneManuale == "S" ? true : false;
            // Looks up the category name by its code; the value already read above via .Value is
            // the one passed in.
            if (objDb.Codicecategoria != null)
            {
                outClasse.Descrizione = ClsCategoria.TrovaNomeCategoria(outClasse.Codicecategoria);
            }

            return outClasse;
        }

        #endregion metodi di uso interno

        #region Metodi pubblici

        /// <summary>
        /// Refuses the insert when a row with the same category and email type already exists, and
        /// returns false with a message in err.
        /// </summary>
        public bool Insert(out string err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.Outlook_Mappatura_Testata obj = ValorizzaRecord();
                var objRicerca = Lanveren.Model.DB.Outlook_Mappatura_Testata.GetByPk(obj.Codicecategoria, obj.TipoEmail);
                if (objRicerca != null)
                {
                    err = "Inserimento non possibile. Categoria già inserita.";
                    return false;
                }
                // The record's Insert result is not checked, so true here means only that no
                // exception was thrown.
                obj.Insert();
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text becomes part of err, which goes back to the caller
                // instead of being reported to ClsException.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns the record's Update result, or -1 after an exception.
        /// </summary>
        public int Update()
        {
            try
            {
                Lanveren.Model.DB.Outlook_Mappatura_Testata obj = ValorizzaRecord();
                return obj.Update();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Update");
                return -1;
            }
        }

        /// <summary>
        /// Calls DeleteAll on a record built from the current values, and true means only that no
        /// exception was thrown.
        /// </summary>
        public bool Delete(out string err)
        {
            try
            {
                err = "";
                Lanveren.Model.DB.Outlook_Mappatura_Testata obj = ValorizzaRecord();
                obj.DeleteAll();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// The key is the pair of category code and email type, and null covers both a missing row
        /// and a failed read.
        /// </summary>
        public static ClsOutlook_Mappatura_Testata GetByPk(int codice, string Tipo)
        {
            try
            {
                Lanveren.Model.DB.Outlook_Mappatura_Testata obj = Lanveren.Model.DB.Outlook_Mappatura_Testata.GetByPk(codice, Tipo);
                if (obj != null)
                {
                    return ValorizzaClasseByDB(obj);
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
        /// Rows are sorted by TipoEmail; unlike ClsElencoParametri.GetAll, this returns null rather
        /// than an empty collection after an exception.
        /// </summary>
        public static ClsOutlook_Mappatura_Testata_Collection GetAllCollection()
        {
            try
            {
                var coll = Lanveren.Model.DB.Outlook_Mappatura_Testata.GetAllCollection_Ord("TipoEmail");
                ClsOutlook_Mappatura_Testata_Collection outColl = new ClsOutlook_Mappatura_Testata_Collection();
                if (coll != null)
                {
                    foreach (var item in coll)
                    {
                        outColl.Add(ValorizzaClasseByDB(item));
                    }
                }
                return outColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetAllCollection");
                return null;
            }
        }

        ///<summary>
        ///Rileva la presenza dei mapping Tipo email\categorie Filtrati per il codice categoria
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns> 
        public static ClsOutlook_Mappatura_Testata_Collection GetByCategoria(int codice)
        {
            // Returns every mapping for one category code, and an empty collection when there are
            // none.
            try
            {
                var coll = Lanveren.Model.DB.Outlook_Mappatura_Testata.GetByCategoria(codice);
                ClsOutlook_Mappatura_Testata_Collection outColl = new ClsOutlook_Mappatura_Testata_Collection();
                if (coll != null)
                {
                    foreach (var item in coll)
                    {
                        outColl.Add(ValorizzaClasseByDB(item));
                    }
                }
                return outColl;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetByCategoria");
                return null;
            }
        }

        /// <summary>
        /// Rileva la categoria predefinita dato il Tipo di email
        /// </summary>
        /// <param name="Tipo"></param>
        /// <returns></returns>
        public static int? GetCategoriaDefaultByTipo(string Tipo)
        {
            // Takes the first default mapping for the email type, or returns null when none exists
            // or the read fails.
            try
            {
                var coll = Lanveren.Model.DB.Outlook_Mappatura_Testata.GetDefaultByTipo(Tipo);
                if (coll != null && coll.Count > 0)
                {
                    // Converts only the first row; the conversion also looks up the category name,
                    // although only the code is returned.
                    return ValorizzaClasseByDB(coll[0]).Codicecategoria;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCategoriaDefaultByTipo");
                return null;
            }
        }

        #endregion Metodi pubblici
    }

    [Serializable()]
    public class ClsOutlook_Mappatura_Testata_Collection : List<ClsOutlook_Mappatura_Testata>
    {
        private int _totaleRighePerPaginazione;

        public ClsOutlook_Mappatura_Testata_Collection() : base()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}

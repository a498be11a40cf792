/*
 * Business object for the file extensions stored per group, with static helpers that read them for
 * one group or for the user in ClsFramework.Login, and that replace a group's whole set. Reads
 * convert data-layer TipiFileGestiti rows into ClsTipiFileGestiti objects, either through
 * GetTipiFileGestitiByDB or by copying the three fields inline. Writes never update rows one by
 * one. SetTipiFile and SqlCommandTipiFileGestitiDaGruppo both queue a delete command for every
 * current row of the group, then an insert command for every item of the given list; SetTipiFile
 * runs them through TnetSql.ExecuteTransaction and SqlCommandTipiFileGestitiDaGruppo returns them
 * for the caller to run. Two IsFileEsistente overloads check a list for a given extension or for
 * any repeated one, and errors are caught, reported to ClsException.GestException and turned into
 * null or false.
 */
using System;
using System.Collections.Generic;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsTipiFileGestiti : Cls_Base
    {
        private const string NomeClasse = "ClsTipiFileGestiti";
        public static object senderStatico;

        private string codGruppo;

        public string CodGruppo
         {
            get { return codGruppo; }
             set { codGruppo = value; }
         }

        private string estensione;

        public string Estensione
        {
            get { return estensione; }
            set { estensione = value; }
        }


        private string descrizione;

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        /// <summary>
        /// This result list can only be built from a data-layer collection, whose paging total it
        /// copies. Passing null throws in the constructor.
        /// </summary>
        [Serializable()]
        public class TipiFileGestiti_Collection : List<ClsTipiFileGestiti>
        {
            private int _totaleRighePerPaginazione;

            public TipiFileGestiti_Collection(Lanveren.Model.DB.TipiFileGestiti_Collection collDB)
            {
                TotaleRighePerPaginazione = collDB.TotaleRighePerPaginazione;
            }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

        }

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsTipiFileGestiti() { }


       /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="sender">stringa identificativa da chi viene instanziata la classe
        /// </param>
        public ClsTipiFileGestiti(object sender) : base(sender)
        {
        }
        #endregion

        /// <summary>
        ///  Restituisce la collection dei tipi file gestiti
        /// </summary>
        /// <returns>Collection</returns>
        public TipiFileGestiti_Collection GetCollection()
        {
            const string NomeMetodo = "GetCollection";
            try
            {
                Lanveren.Model.DB.TipiFileGestiti_Collection col = TipiFileGestiti.GetAllCollection();
                // The result is created from col before the loop, so a null col throws here and
                // the method returns null through the catch. Otherwise the paging total of the
                // data-layer collection is kept.
                TipiFileGestiti_Collection retColl = new TipiFileGestiti_Collection(col);
                foreach (TipiFileGestiti item in col)
                {
                    // A row that fails to convert is added as null, because the mapper catches its
                    // own errors.
                    retColl.Add(GetTipiFileGestitiByDB(item));
                }
                return retColl;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

        /// <summary>
        /// Restituisce un istanza dell'object a partire dal db
        /// </summary>
        /// <param name="tipiFileGestitiDB">Db</param>
        /// <returns>ClsTipiFileGestiti</returns>
        private ClsTipiFileGestiti GetTipiFileGestitiByDB(TipiFileGestiti tipiFileGestitiDB)
        {
            const string NomeMetodo = "GetTipiFileGestitiByDB";
            try
            {
                // New instance with no sender. The three fields are copied as they are, nulls
                // included.
                ClsTipiFileGestiti tipiFileGestiti = new ClsTipiFileGestiti();
                tipiFileGestiti.CodGruppo = tipiFileGestitiDB.CodGruppo;
                tipiFileGestiti.Descrizione = tipiFileGestitiDB.Descrizione;
                tipiFileGestiti.Estensione = tipiFileGestitiDB.Estensione;
                return tipiFileGestiti;
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return null;
            }
        }

        /// <summary>
        /// verifica se una stringa è un estensione associata al gruppo ixfile di file  acc500
        /// </summary>
        /// <param name="estensione"></param>
        /// <returns></returns>
        public static Boolean isEstensioneFileAcc(string estensione)
        {
            const string NomeMetodo = "isEstensioneFileAcc";
            try
            {
                // Static pass-through to the data layer's check of the same name. Any exception
                // gives false, the same answer as a non-matching extension.
                return TipiFileGestiti.isEstensioneFileAcc(estensione);
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
                return false;
            }
        }
        
        /// <summary>
        /// Aggiorna i parametri GruppiTipoDoc
        /// </summary>
        /// <param name="lst">lista dei tipi</param>
        /// <param name="codGruppo">gruppo selezionato</param>
        /// <returns>true/false</returns>
        public static Boolean SetTipiFile(List<ClsTipiFileGestiti> lst, string codGruppo)
        {
            const string NomeMetodo = "SetTipiFile";

            Boolean ret = true;
            try
            {
                // A code not found in Gruppi_Anagrafe is reported and makes the method return
                // false, because ret is never set back to true afterwards.
                if (Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    ret = false;
                    ClsException.GestException(enumErrore.CodGruppoNonPresente);
                }

                // Each existing row of the group gets a delete command, queued before all inserts,
                // so running the list replaces the group's set with lst rather than adding to it.
                // A null result from GetByGruppo queues no deletes.
                Lanveren.Model.DB.TipiFileGestiti_Collection collGruppiTipiDoc = TipiFileGestiti.GetByGruppo(codGruppo);
                TnetSqlCommandCollection sqlList = new TnetSqlCommandCollection();
                if (collGruppiTipiDoc != null)
                {
                    foreach (TipiFileGestiti tipi in collGruppiTipiDoc)
                    {
                        sqlList.AddCommand(tipi.GetDeleteCommand());
                    }
                }

                // One insert per list item, all using the given codGruppo whatever CodGruppo the
                // item carries. An empty lst therefore leaves only the deletes, which clears the
                // group.
                foreach (ClsTipiFileGestiti t in lst)
                {
                    TipiFileGestiti tipi = new TipiFileGestiti();
                    tipi.CodGruppo = codGruppo;
                    // Null descriptions are stored as the empty string; Estensione is copied
                    // without any such substitution.
                    if (t.Descrizione == null)
                    {
                        tipi.Descrizione = string.Empty;
                    }
                    else
                    {
                        tipi.Descrizione = t.Descrizione;
                    }
                    tipi.Estensione = t.Estensione;
                    sqlList.AddCommand(tipi.GetInsertCommand());
                }
                // Nothing reaches the database until this call, which receives the deletes and
                // inserts together in queued order. An exception from it is caught below and the
                // method returns false.
                TnetSql.ExecuteTransaction(sqlList);
            }
            catch (Exception exc)
            {
                ret = false;
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            return ret;
        }

        /// <summary>
        /// Legge se esistono/non esistono tipi file gestiti associati all'utente corrente
        /// </summary>
        /// <param name="lstTipiFile"></param>
        /// <returns></returns>
        public static Boolean GetTipiFileByUtenteCorrente(out List<ClsTipiFileGestiti> lstTipiFile)
        {
            const string NomeMetodo = "GetTipiFileByUtenteCorrente";
            Boolean ret = true;
            List<ClsTipiFileGestiti> lstRet = new List<ClsTipiFileGestiti>();
            // Starts as an empty collection. If the user belongs to no group, or the group lookup
            // returns false, the loop sees no rows and the method returns true with an empty list.
            Lanveren.Model.DB.TipiFileGestiti_Collection gruppiTifoDocDB_Collection = new Lanveren.Model.DB.TipiFileGestiti_Collection();
            try
            {
                string listaGruppi = "";

                // listaGruppi is filled by the data layer as an out argument and handed on to
                // GetByGruppi unchanged; its format is decided there.
                if (Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(ClsFramework.Login, out listaGruppi))
                {
                    gruppiTifoDocDB_Collection = TipiFileGestiti.GetByGruppi(listaGruppi);
                }

                if (gruppiTifoDocDB_Collection != null)
                {
                    foreach (TipiFileGestiti gruppoTipo in gruppiTifoDocDB_Collection)
                    {
                        ClsTipiFileGestiti clsGruppoTipoDoc = new ClsTipiFileGestiti();
                        clsGruppoTipoDoc.CodGruppo = gruppoTipo.CodGruppo;
                        clsGruppoTipoDoc.Descrizione = gruppoTipo.Descrizione;
                        clsGruppoTipoDoc.Estensione = gruppoTipo.Estensione;
                        lstRet.Add(clsGruppoTipoDoc);
                    }
                }

                // The out list holds the results only on success. In the catch it is set to null
                // and false is returned, so callers should check the result before using the list.
                lstTipiFile = lstRet;

            }
            catch (Exception exc)
            {
                lstTipiFile = null;
                ret = false;
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            return ret;
        }

        /// <summary>
        /// Legge tipi file gestiti da utilizzare in fase di scarico xml
        /// </summary>
        /// <param name="lstTipiFile"></param>
        /// <returns></returns>
        public static Boolean GetTipiFile(string codGruppo , out List<ClsTipiFileGestiti> lstTipiFile)
        {
            const string NomeMetodo = "GetTipiFile";
            Boolean ret = true;
            List<ClsTipiFileGestiti> lstRet = new List<ClsTipiFileGestiti>();
            Lanveren.Model.DB.TipiFileGestiti_Collection gruppiTifoDocDB_Collection = new Lanveren.Model.DB.TipiFileGestiti_Collection();
            try
            {
                
                // A null from GetByGruppo yields an empty list and true, just as a group with no
                // rows does.
                gruppiTifoDocDB_Collection = TipiFileGestiti.GetByGruppo(codGruppo);

                if (gruppiTifoDocDB_Collection != null)
                {
                    foreach (TipiFileGestiti gruppoTipo in gruppiTifoDocDB_Collection)
                    {
                        ClsTipiFileGestiti clsGruppoTipoDoc = new ClsTipiFileGestiti();
                        // CodGruppo comes from the argument, not from the row.
                        clsGruppoTipoDoc.CodGruppo = codGruppo;
                        clsGruppoTipoDoc.Descrizione = gruppoTipo.Descrizione;
                        clsGruppoTipoDoc.Estensione = gruppoTipo.Estensione;
                        lstRet.Add(clsGruppoTipoDoc);
                    }
                }
                lstTipiFile = lstRet;

            }
            catch (Exception exc)
            {
                lstTipiFile = null;
                ret = false;
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            return ret;
        }

        /// <summary>
        /// controlla se un estensione è gi presene nella collection
        /// </summary>
        /// <param name="estensione"></param>
        /// <param name="lst"></param>
        /// <returns></returns>
        public Boolean IsFileEsistente(string estensione, List<ClsTipiFileGestiti> lst)
        {
            const string NomeMetodo= "IsFileEsistente";
            Boolean isEsistente = false;
            try
            {
                // Every item is checked even after a match. The comparison is the ordinal,
                // case-sensitive string Equals, so with items "pdf" and "PDF" the argument "pdf"
                // matches but "Pdf" does not. An item whose Estensione is null throws, and the
                // catch returns the answer as it stood before that item.
                foreach (ClsTipiFileGestiti gruppotipo in lst)
                {
                    if (gruppotipo.Estensione.Equals(estensione))
                    {
                        isEsistente = true;
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            return isEsistente;
        }

        /// <summary>
        /// Controlla se un file è gia in collection
        /// </summary>
        /// <param name="lst"></param>
        /// <returns></returns>
        public Boolean IsFileEsistente(List<ClsTipiFileGestiti> lst)
        {
            const string NomeMetodo = "IsFileEsistente";
            Boolean isEsistente = false;
            try
            {
                // For each item, counts how many items share its extension. An item always matches
                // itself, so a count above 1 means a duplicate. For ["pdf","tif","pdf"] the first
                // pass counts 2 and returns true at once; for ["pdf","tif"] each count is 1 and
                // false is returned. The == operator compares string values, so two null
                // extensions also count as a repeat.
                for (int i = 0; i < lst.Count; i++)
                {
                    int conta = 0;
                    for (int j = 0; j < lst.Count; j++)
                    {
                        //se la doppia esecuzione dello stesso elemento avviene e devono essere 2
                        //allora viene escluso dai file ripetuto
                        if ( lst[i].Estensione == lst[j].Estensione )
                        {
                            conta++;
                        }
                    }
                    if (conta > 1)
                    {
                        isEsistente = true;
                        return isEsistente;
                    }
                }
            }
            catch (Exception exc)
            {
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            return isEsistente;
        }

        /// <summary>
        /// Builds the same delete-then-insert commands as SetTipiFile but returns them unexecuted,
        /// so the caller can run them alone or together with other commands. When the group code is
        /// not in Gruppi_Anagrafe or an exception occurs, null is returned, never a partial
        /// collection.
        /// </summary>
        public TnetSqlCommandCollection SqlCommandTipiFileGestitiDaGruppo(List<ClsTipiFileGestiti> lst, string codGruppo)
        {
            const string NomeMetodo = "SqlCommandTipiFileGestitiDaGruppo";
            TnetSqlCommandCollection retColl = new TnetSqlCommandCollection();

            Boolean ret = true;
            try
            {
                if (ret)
                {
                    if (Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                    {
                        ret = false;
                        // Unlike in SetTipiFile, a group not found here stops the build, so no
                        // delete or insert is queued for it.
                        ClsException.GestException("Gruppo: " + codGruppo + " non trovato in Gruppi_Anagrafe.", enumErrorType.ERRORE, NomeMetodo);
                    }
                }

                if (ret)
                {
                    Lanveren.Model.DB.TipiFileGestiti_Collection collGruppiTipiDoc = TipiFileGestiti.GetByGruppo(codGruppo);
                    if (collGruppiTipiDoc != null)
                    {
                        foreach (TipiFileGestiti gruppoTipiDoc in collGruppiTipiDoc)
                        {
                            retColl.AddCommand(gruppoTipiDoc.GetDeleteCommand());
                        }
                    }

                    // Insert commands use codGruppo from the argument and store a null description
                    // as the empty string, the same as SetTipiFile.
                    foreach (ClsTipiFileGestiti gruppoTipiDoc in lst)
                    {
                        TipiFileGestiti gruppiTipoDocDB = new TipiFileGestiti();
                        gruppiTipoDocDB.CodGruppo = codGruppo;
                        if (gruppoTipiDoc.Descrizione == null)
                        {
                            gruppiTipoDocDB.Descrizione = string.Empty;
                        }
                        else
                        {
                            gruppiTipoDocDB.Descrizione = gruppoTipiDoc.Descrizione;
                        }
                        gruppiTipoDocDB.Estensione = gruppoTipiDoc.Estensione;
                        retColl.AddCommand(gruppiTipoDocDB.GetInsertCommand());
                    }


                }

            }
            catch (Exception exc)
            {
                ret = false;
                ClsException.GestException(
                    exc.ToString(),
                    enumErrorType.ERRORE,
                    NomeMetodo);
            }
            if (ret)
            {
                return retColl;
            }
            else
            {
                return null;
            }
        }


    }
}

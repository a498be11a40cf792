/*
 * Pairs a barcode mapping header with its body rows for a category, and converts these business
 * objects to and from the database model. GetBarcodeMappatura reads every header of a category and
 * attaches its body rows. GetBarcodeMappaturaDB goes the other way: it builds database records and
 * gives new headers a code, so their body rows can point to them before anything is saved.
 * EliminaMappaturaByCategoria deletes one header and its body rows in a single transaction, and
 * GetValoriTipoBarcode supplies the two barcode kinds. Errors are logged via
 * ClsException.GestException and end in null or false.
 */
using System;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class ClsBarcodeMappatura : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "ClsBarcodeMappatura";
        
        /// <summary>
        /// GetBarcodeMappatura passes this as the sender of every object it builds, so it must be
        /// assigned first if those objects need a sender.
        /// </summary>
        public static object senderStatico;
        #endregion Costanti

        #region Attributi
        private TestaMappaturaBarcode testaMappaBarcode;

        /// <summary>
        /// Null until assigned. The sender constructor sets it to null explicitly, and
        /// GetBarcodeMappatura fills it afterwards.
        /// </summary>
        private CorpoMappaturaBarcode_Collection  corpoMappaBarcode;
        #endregion Attributi

        #region Costruttori
        /// <summary>
        /// default constructor
        /// </summary>
        public ClsBarcodeMappatura()
            : base()
        {
        }

        public ClsBarcodeMappatura(Object sender)
            : base(sender)
        {
            senderPerGestore = sender;
            // Only the header gets an empty object; the body stays null.
            testaMappaBarcode = new TestaMappaturaBarcode(sender);
            corpoMappaBarcode = null;
        }
        #endregion Costruttori

        #region Metodi

        public TestaMappaturaBarcode TestaMappaBarcode
        {
            get { return testaMappaBarcode; }
            set { testaMappaBarcode = value; }
        }

        public CorpoMappaturaBarcode_Collection CorpoMappaBarcode
        {
            get { return corpoMappaBarcode; }
            set { corpoMappaBarcode = value; }
        }


        public static List<ClsBarcodeMappatura> GetBarcodeMappatura(int iCodiceCategoria)
        {
            try
            {
                // A zero category gives null, the same as an error, while a category with no
                // headers gives an empty list.
                if (iCodiceCategoria == 0)
                {
                    return null;
                }

                List<ClsBarcodeMappatura> lstMappaturaBarcode = new List<ClsBarcodeMappatura>();

                TestaMappaturaBarcode_Collection lstTestataMapp = TestaMappaturaBarcode.GetByCategoria(iCodiceCategoria);
                if (lstTestataMapp != null)
                {
                    foreach (TestaMappaturaBarcode item in lstTestataMapp)
                    {
                        // Runs one body query per header. A null header code reaches the query as
                        // 0 through Convert.ToInt32.
                        CorpoMappaturaBarcode_Collection lstCorpoMapp = CorpoMappaturaBarcode.GetByCategoriaTestata(iCodiceCategoria, Convert.ToInt32(item.Codice));

                        ClsBarcodeMappatura barcode = new ClsBarcodeMappatura(senderStatico);
                        barcode.TestaMappaBarcode = item;
                        barcode.CorpoMappaBarcode = lstCorpoMapp;

                        lstMappaturaBarcode.Add(barcode);
                    }
                }

                return lstMappaturaBarcode;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBarcodeMappatura");
                return null;
            }
        }

        /// <summary>
        /// metodo che restituisce una dictionary con valori che può assumere il tipo barcode (Attributo, Costante)
        /// </summary>
        /// <returns></returns>
        public static Dictionary<string, string> GetValoriTipoBarcode()
        {
            try
            {
                // A new dictionary is built on each call, so a caller can change it without
                // affecting other callers. The keys are the one-letter codes and the values are
                // their labels.
                Dictionary<string, string> dictValoriTipoBarcode = new Dictionary<string, string>();
                dictValoriTipoBarcode.Add("A", "Attributo");
                dictValoriTipoBarcode.Add("C", "Costante");

                return dictValoriTipoBarcode;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetValoriTipoBarcode");
                return null;
            }
        }


        /// <summary>
        /// restituisce variabile tipo Class dbo.ClsBarcodeMappatura
        /// </summary>
        public static List<Lanveren.Model.DB.ClsBarcodeMappatura> GetBarcodeMappaturaDB(int iCodiceCategoria, List<ClsBarcodeMappatura> list)
        {
            try
            {
                List<Lanveren.Model.DB.ClsBarcodeMappatura> lst = new List<Lanveren.Model.DB.ClsBarcodeMappatura>();
                // Passed by reference into every GetTestaDB call, so new headers in one list get
                // consecutive codes. Example: with a database maximum of 40 and three new headers,
                // they get 41, 42 and 43.
                int UltimoNuovo = 0;
                if (list != null)
                {
                    foreach (ClsBarcodeMappatura item in list)
                    {
                        Lanveren.Model.DB.ClsBarcodeMappatura itemNuovo = new Lanveren.Model.DB.ClsBarcodeMappatura();
                        itemNuovo.TestaDB=GetTestaDB(item.TestaMappaBarcode, ref UltimoNuovo);
                        // Body rows take the code just given to their header, whether it is new or
                        // existing. If GetTestaDB returned null, reading Codice throws and the
                        // whole method returns null.
                        itemNuovo.LstCorpoDB = GetListCorpoDB(item.CorpoMappaBarcode, Convert.ToInt32(itemNuovo.TestaDB.Codice));
                        lst.Add(itemNuovo);
                    }


                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetBarcodeMappaturaDB");
                return null;
            }
        }

        /// <summary>
        /// creo la collection con il meotod din dbo.Barcode_MappaturaCorpo_Collection
        /// </summary>
        /// <param name="corpoMappaturaBarcode_Collection"></param>
        /// <returns></returns>
        private static Barcode_MappaturaCorpo_Collection GetListCorpoDB(CorpoMappaturaBarcode_Collection corpoMappaturaBarcode_Collection, int codiceTesta)
        {
            try
            {
                Barcode_MappaturaCorpo_Collection lst = new Barcode_MappaturaCorpo_Collection();
                // A null collection makes the foreach throw; the error is logged and null is
                // returned. An empty collection gives an empty list.
                foreach (CorpoMappaturaBarcode item in corpoMappaturaBarcode_Collection)
                {
                    Barcode_MappaturaCorpo itemNuovo=GetCorpoDB(item, codiceTesta);
                    lst.Add(itemNuovo);
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListCorpoDB");
                return null;
            }
        }

        /// <summary>
        /// Corpo DB
        /// </summary>
        /// <param name="corpo"></param>
        /// <returns></returns>
        private static Barcode_MappaturaCorpo GetCorpoDB(CorpoMappaturaBarcode corpo, int codiceTesta)
        {
            try
            {
                Barcode_MappaturaCorpo cor = new Barcode_MappaturaCorpo();
                cor.CodCampo = corpo.CodCampo;
                cor.CodCategoria = corpo.CodCategoria;
                // The header code comes from the parameter, not from the row, so the row follows
                // any code that GetTestaDB has just assigned.
                cor.CodiceTestaMappatura = codiceTesta;
                cor.Inizio = corpo.Inizio;
                cor.Lunghezza = corpo.Lunghezza;
                cor.Note = corpo.Note;
                cor.Progressivo = corpo.Progressivo;
                cor.TipoDato = corpo.TipoDato;
                cor.Valore = corpo.Valore;


                return cor;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpoDB");
                return null;
            }
        }

        /// <summary>
        /// metodo per riversare le informazioni nell'Oggetto Testa in DB
        /// </summary>
        /// <param name="testaMappaturaBarcode"></param>
        /// <returns></returns>
        private static Barcode_MappaturaTesta GetTestaDB(TestaMappaturaBarcode testaMappaturaBarcode, ref int UltimoNuovo)
        {
            try
            {
                Barcode_MappaturaTesta testa = new Barcode_MappaturaTesta();

                testa.CodCategoria = testaMappaturaBarcode.CodCategoria;
                // A null or zero code marks a header that has no code yet; any other code is kept
                // as it is.
                if (testaMappaturaBarcode.Codice == null || testaMappaturaBarcode.Codice == 0)
                {
                    // Only the first new header in a run reads the database maximum. Later ones
                    // continue from UltimoNuovo without another query. Headers that keep an
                    // existing code do not move the counter.
                    if (UltimoNuovo == 0)
                    {
                        testa.Codice = Lanveren.Model.DB.Barcode_MappaturaTesta.GetMaxDB() + 1;
                       
                    }
                    else
                    {
                        testa.Codice = UltimoNuovo + 1;
                    }
                    // Stored so that the next new header in the same run gets the following
                    // number.
                    UltimoNuovo = (int)testa.Codice;
                }
                else
                {
                    testa.Codice = testaMappaturaBarcode.Codice;
                }
                testa.Descrizione = testaMappaturaBarcode.Descrizione;
                
                return testa;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestaDB");
                return null;
            }
        }


        /// <summary>
        /// passata la categoria, elimino la mappatura in sequenza
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <returns></returns>
        public bool EliminaMappaturaByCategoria(int codiceCategoria, int codiceTestaMapp)
        {
            // Stays true unless an exception occurs, so a header or rows that do not exist still
            // give true.
            bool bDeleteMap = true;
            try
            {
                // Get di tutti i corpi con la testa passata come parametro
                TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                Barcode_MappaturaCorpo_Collection dbCorpo = Barcode_MappaturaCorpo.GetByCategoriaTestata(codiceTestaMapp, codiceCategoria);
                if (dbCorpo != null)
                {
                    foreach (Barcode_MappaturaCorpo item in dbCorpo)
                    {
                        // Body deletes are queued before the header's delete, so the transaction
                        // removes the rows before the header they point to.
                        coll.AddCommand(item.GetDeleteCommand());
                    }
                }

                Barcode_MappaturaTesta dbTestaMap = Barcode_MappaturaTesta.GetByPk(codiceTestaMapp);
                if (dbTestaMap != null)
                {
                    coll.AddCommand(dbTestaMap.GetDeleteCommand());

                }

                // Runs every queued delete through one ExecuteTransaction call. The collection is
                // empty when neither the rows nor the header were found.
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                bDeleteMap = false;
                //Esegue codice al verificarsi di un'eccezione
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaMappaturaByCategoria");
            }
            return bDeleteMap;
        }
        #endregion Metodi
    }
}

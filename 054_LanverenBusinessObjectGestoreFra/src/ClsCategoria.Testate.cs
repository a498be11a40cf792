/*
 * Reads category headers from TestataProspettiva into TestaCategoria objects, filters them by the
 * permissions of the logged user or company, builds the entity to persist for insert, modify or
 * delete, checks whether a category may be deleted, and encrypts or checks the files of a
 * category. GetTestateOrderBy loads the rows in column order and converts each through
 * GetTabelleGestitiByDB, and the visibility methods then filter that list by allowed codes.
 * Instance methods work on the current object's _testaCategoria and TestataCAT. Most failures are
 * logged through ClsException.GestException and returned as null, false, -1 or an empty list
 * rather than thrown. The encryption methods save progress through SaveElaborazioneStato and
 * collect their messages in the errore string passed by reference.
 */
using Lanveren.Model.DB;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.IO;
using System.Data;
using System.Linq;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        #region FUNZIONI

        /// <summary>
        /// Each row from TestataProspettiva.GetAllCollection_Ord, in the order of the named column,
        /// is paired with its AS_Categorie row and converted by GetTabelleGestitiByDB. An empty
        /// column name is logged as missing information and gives an empty list, while any
        /// exception gives null, so callers must test for both. A row whose conversion fails adds a
        /// null entry, because GetTabelleGestitiByDB returns null in that case.
        /// </summary>
        public static List<TestaCategoria> GetTestateOrderBy(string strNomeColonna)
        {
            //Popola e restituisce una collezione di TestaCategoria partendo dal db
            List<TestaCategoria> collezioneRitorno = new List<TestaCategoria>();
            try
            {
                if (strNomeColonna == string.Empty)
                {
                    ClsException.GestException(enumErrore.MANCA_INFORMAZIONE, enumErrorType.ERRORE);
                }
                else
                {
                    foreach (TestataProspettiva test in TestataProspettiva.GetAllCollection_Ord(strNomeColonna))
                    {
                        AS_Categorie associazione = AS_Categorie.GetByPk(test.Codice);
                        collezioneRitorno.Add(GetTabelleGestitiByDB(test, associazione));
                    }
                }
            }
            catch (Exception ex)
            {
                // Null, not the partial list, marks the failure; GetTestateVisibiliOrderBy turns
                // it into an empty result.
                collezioneRitorno = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestateOrderBy");
            }
            return collezioneRitorno;
        }

        /// <summary>
        /// Same flow as GetTestateOrderBy, but only rows whose Versioning flag is exactly "N" are
        /// kept. Rows with "S", any other value or null are skipped. An empty column name gives an
        /// empty list and an exception gives null.
        /// </summary>
        public static List<TestaCategoria> GetTestateNoVersioningOrderBy(string strNomeColonna)
        {
            //Popola e restituisce una collezione di TestaCategoria partendo dal db
            List<TestaCategoria> collezioneRitorno = new List<TestaCategoria>();
            try
            {
                if (strNomeColonna == string.Empty)
                {
                    ClsException.GestException(enumErrore.MANCA_INFORMAZIONE, enumErrorType.ERRORE);
                }
                else
                {
                    foreach (TestataProspettiva test in TestataProspettiva.GetAllCollection_Ord(strNomeColonna))
                    {
                        // The test is an exact string match on the stored flag, which GetTestataDB
                        // writes as "S" or "N".
                        if (test.Versioning == "N")
                        {
                            AS_Categorie associazione = AS_Categorie.GetByPk(test.Codice);
                            collezioneRitorno.Add(GetTabelleGestitiByDB(test, associazione));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                collezioneRitorno = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestateNoVersioningOrderBy");
            }
            return collezioneRitorno;
        }

        /// <summary>
        /// Administrators pass at once. Any other user passes only when the category list for the
        /// login and company contains the requested code itself. That list is queried for this
        /// code, with the last two flags false and true. A null list counts as no permission.
        /// </summary>
        public static bool GetCategoriaPErmessiCopiaFile(int codCategoria)
        {
            //Fa tutte le validazioni del caso e restituisce true se è possibile fare la copia dei file false se non è possibile fare la copia dei file
            if (ClsFramework.IsAmministratore) return true;
            List<int> tabAssociati = TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, false, true);
            if (tabAssociati != null)
            {
                if (tabAssociati.Contains(codCategoria))
                    return true;
                return false;
            }
            return false;
        }

        /// <summary>
        /// Leaves bForzaDirittiComeAmministratore false, so only a real administrator reaches the
        /// company-wide branch.
        /// </summary>
        public static List<TestaCategoria> GetTestateVisibiliOrderBy(string strNomeColonna, bool bscrittura, int? codCategoria = null)
        {
            return GetTestateVisibiliOrderBy(strNomeColonna, bscrittura, codCategoria, false); //vado con il default
        }

        /// <summary>
        /// Starts from the full list of GetTestateOrderBy, versioned categories included, and keeps
        /// only entries whose Codice is in a list of allowed codes. Administrators, or callers that
        /// force admin rights, use the codes associated with the company. Everyone else uses the
        /// codes associated with the login, the company and the optional category. A failed load or
        /// a null code list gives an empty list. An exception in the user branch returns whatever
        /// was collected so far. The admin branch has no try block, so an exception there reaches
        /// the caller.
        /// </summary>
        public static List<TestaCategoria> GetTestateVisibiliOrderBy(string strNomeColonna, bool bscrittura, int? codCategoria, bool bForzaDirittiComeAmministratore)
        {
            //Popola e restituisce una collezione di TestaCategoria partendo dal db
            //Le categorie sono quelle visibili per l'utente loggato
            List<TestaCategoria> collezioneRitorno = new List<TestaCategoria>();
            List<TestaCategoria> colNoVers = new List<TestaCategoria>();

            colNoVers = GetTestateOrderBy(strNomeColonna);

            if (ClsFramework.IsAmministratore || bForzaDirittiComeAmministratore)
            {
                if (colNoVers != null)
                {
                    List<int> tabAssociati = TestataProspettiva.GetCategorieAssociateADitta(ClsFramework.CodiceDitta, bscrittura);
                    if (tabAssociati != null)
                    {
                        foreach (TestaCategoria test in colNoVers)
                        {
                            // Codice.Value requires every entry in the list to carry a code.
                            if (tabAssociati.Contains(test.Codice.Value))
                            {
                                collezioneRitorno.Add(test);
                            }
                        }
                        return collezioneRitorno;
                    }
                    // A null association list is logged as a missing category association and the
                    // empty list is returned, never null.
                    ClsException.GestException(enumErrore.MANCA_ASSOCIAZIONE_CATEGORIA_PER_UTENTE, enumErrorType.ERRORE);
                    return collezioneRitorno;
                }
                return collezioneRitorno;
            }
            else
            {
                //in questa categoria c'è tutto il set di permessi necessario a operare e quindi se risulta disattivata innanzitutto questa cosa la devo gestire
                try
                {
                    // A code of 0 is passed on as null, so 0 and null reach
                    // GetCategorieAssociateAUtente the same way.
                    int? codCategoria1 = codCategoria;
                    if (codCategoria1 != null && codCategoria1 == 0)
                        codCategoria1 = null;
                    if (colNoVers != null)
                    {
                        List<int> tabAssociati = TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria1, bscrittura);
                        if (tabAssociati != null)
                        {
                            foreach (TestaCategoria test in colNoVers)
                            {
                                if (tabAssociati.Contains(test.Codice.Value))
                                {
                                    collezioneRitorno.Add(test);
                                }
                            }
                            return collezioneRitorno;
                        }
                        // A null list means no authorised category for this user; it is logged and
                        // an empty list is returned.
                        ClsException.GestException(enumErrore.UTENTE_NON_AUTORIZZATO_A_CATEGORIA, enumErrorType.ERRORE);
                        return collezioneRitorno;
                    }
                    return collezioneRitorno;
                }
                catch
                { return collezioneRitorno; }
            }
        }

        /// <summary>
        /// True only when the description is non-blank and TestataProspettiva.GetByDescrizione
        /// finds a row. Null, empty or whitespace-only text gives false without a query. A lookup
        /// exception is logged and also gives false, so a caller cannot tell it from "not found".
        /// </summary>
        private bool EsisteCategoria(string descrizioneCategoria)
        {
            //Controlla se esiste un record all'interno di TestataProspettiva avente la stringa passata in descrizioneCategoria e ne restituisce un booleano.
            try
            {
                if (descrizioneCategoria == null || descrizioneCategoria.Trim().Equals(string.Empty))
                {
                    return false;
                }
                TestataProspettiva testaProspettiva = TestataProspettiva.GetByDescrizione(descrizioneCategoria);
                if (testaProspettiva == null) { return false; }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EsisteCategoria");
                return false;
            }
        }

        /// <summary>
        /// Builds the TestataProspettiva entity that the caller will persist, from the in-memory
        /// _testaCategoria. Insert creates a new entity with a fresh code, modify loads the stored
        /// row by code and overwrites its fields, and delete only loads the stored row. Null means
        /// failure: a duplicate description on insert, an unsupported operation, or an exception.
        /// That includes a modify whose code matches no row, because setting a property on a null
        /// entity throws.
        /// </summary>
        private TestataProspettiva GetTestataDB(ClsStrutture.enumOperazione operazione)
        {
            //Popola e restituisce un entità di TestaCategoria a seconda del tipo di operazione.
            //Operazione può essere INSERIMENTO, MODIFICA o CANCELLAZIONE a seconda di quello che serve.
            try
            {
                switch (operazione)
                {
                    case ClsStrutture.enumOperazione.Inserimento:
                        // Uniqueness is checked on the description, so an insert whose description
                        // already exists returns null before any code is taken.
                        if (EsisteCategoria(_testaCategoria.Descrizione))
                        {
                            ClsException.GestException("La categoria " + TestataCAT.Descrizione + "esiste già nel db.", enumErrorType.ERRORE, "GetTestataDB");
                            return null;
                        }

                        //Riempio la tabella TestataProspettiva
                        TestataProspettiva testaCat = new TestataProspettiva();
                        testaCat.CartellaCorrente = _testaCategoria.CartellaCorrente;
                        // The progressive code is requested only after the duplicate check has
                        // passed.
                        testaCat.Codice = TestataProspettiva.GetProgressivo();
                        testaCat.Descrizione = _testaCategoria.Descrizione;
                        testaCat.ProgressivoFile = _testaCategoria.ProgressivoFile;
                        // Booleans are stored as the flags "S" and "N". GetTabelleGestitiByDB maps
                        // them back and reads only "S" as true.
                        testaCat.Versioning = _testaCategoria.Versioning == true ? "S" : "N";
                        testaCat.SerieProtocollo = _testaCategoria.SerieProtocollo;
                        testaCat.TipoProtocollo = _testaCategoria.TipoProtocollo;
                        testaCat.AmmettiCambioProtocollo = _testaCategoria.AmmettiCambioProtocollo == true ? "S" : "N";
                        testaCat.NumeroMesiValiditaDocumenti = _testaCategoria.NumeroMesiValiditaDocumenti;
                        testaCat.DocumentiCriptati = _testaCategoria.DocumentiCriptati == true ? "S" : "N";
                        testaCat.NotificheUtenti = _testaCategoria.NotificheUtenti;
                        testaCat.AbilitaWatermark = _testaCategoria.AbilitaWatermark;
                        testaCat.TestoWatermark = _testaCategoria.TestoWatermark;
                        // On insert the font is copied only when a watermark text is set, and the
                        // colour only when it is greater than 0. Otherwise the new entity keeps
                        // its own default value.
                        if (_testaCategoria.TestoWatermark != null)
                            testaCat.FontWatermark = _testaCategoria.FontWatermark;
                        if (_testaCategoria.ArgbFontWatermark > 0)
                            testaCat.ArgbFontWatermark = _testaCategoria.ArgbFontWatermark;
                        testaCat.FlWatermarkPaginaEmptyPdf = _testaCategoria.FlWatermarkPaginaEmptyPdf;

                        return testaCat;

                    case ClsStrutture.enumOperazione.CANCELLAZIONE:
                        return TestataProspettiva.GetByPk(_testaCategoria.Codice);


                    case ClsStrutture.enumOperazione.Modifica:
                        TestataProspettiva testaCatMod = TestataProspettiva.GetByPk(_testaCategoria.Codice);
                        testaCatMod.CartellaCorrente = _testaCategoria.CartellaCorrente;
                        // Codice is set again from the same value used for the lookup, so it does
                        // not change.
                        testaCatMod.Codice = _testaCategoria.Codice;
                        testaCatMod.Descrizione = _testaCategoria.Descrizione;
                        testaCatMod.ProgressivoFile = _testaCategoria.ProgressivoFile;
                        testaCatMod.Versioning = _testaCategoria.Versioning == true ? "S" : "N";
                        testaCatMod.SerieProtocollo = _testaCategoria.SerieProtocollo;
                        testaCatMod.TipoProtocollo = _testaCategoria.TipoProtocollo;
                        testaCatMod.AmmettiCambioProtocollo = _testaCategoria.AmmettiCambioProtocollo == true ? "S" : "N";
                        testaCatMod.NumeroMesiValiditaDocumenti = _testaCategoria.NumeroMesiValiditaDocumenti;
                        testaCatMod.DocumentiCriptati = _testaCategoria.DocumentiCriptati == true ? "S" : "N";
                        testaCatMod.NotificheUtenti = _testaCategoria.NotificheUtenti;
                        testaCatMod.AbilitaWatermark = _testaCategoria.AbilitaWatermark;
                        testaCatMod.TestoWatermark = _testaCategoria.TestoWatermark;
                        // Unlike insert, font and colour are copied without conditions, so a
                        // colour of 0 or a null font is written as well.
                        testaCatMod.FontWatermark = _testaCategoria.FontWatermark;
                        testaCatMod.ArgbFontWatermark = _testaCategoria.ArgbFontWatermark;
                        testaCatMod.FlWatermarkPaginaEmptyPdf = _testaCategoria.FlWatermarkPaginaEmptyPdf;
                        return testaCatMod;

                    default:
                        //Errore operazione non supportata
                        return null;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTestataDB");
                return null;
            }
        }

        /// <summary>
        /// Reverse of the mapping in GetTestataDB. Only a flag equal to "S" becomes true, so "N",
        /// null or any other value reads as false. The month and notification values are copied
        /// only when present; otherwise the TestaCategoria default stays. If any step throws, for
        /// example on a null test, the result is null.
        /// </summary>
        public static TestaCategoria GetTabelleGestitiByDB(TestataProspettiva test, AS_Categorie associazioneCat)
        {
            //Riempie e restituisce un entità di TestaCategoria con i record della tabella TestataProspettiva
            TestaCategoria testaCategoria = new TestaCategoria();
            try
            {
                testaCategoria.CartellaCorrente = test.CartellaCorrente;
                testaCategoria.Codice = test.Codice;
                testaCategoria.Descrizione = test.Descrizione;
                testaCategoria.ProgressivoFile = test.ProgressivoFile;
                testaCategoria.Versioning = test.Versioning == "S" ? true : false;
                testaCategoria.SerieProtocollo = test.SerieProtocollo;
                testaCategoria.TipoProtocollo = test.TipoProtocollo;
                testaCategoria.AmmettiCambioProtocollo = test.AmmettiCambioProtocollo == "S" ? true : false;
                if (test.NumeroMesiValiditaDocumenti != null)
                    testaCategoria.NumeroMesiValiditaDocumenti = test.NumeroMesiValiditaDocumenti.Value;
                testaCategoria.DocumentiCriptati = test.DocumentiCriptati == "S" ? true : false;
                if (test.NotificheUtenti != null)
                    testaCategoria.NotificheUtenti = test.NotificheUtenti.Value;
                testaCategoria.AbilitaWatermark = test.NN_AbilitaWatermark;
                testaCategoria.TestoWatermark = test.TestoWatermark;
                testaCategoria.FontWatermark = test.FontWatermark;
                testaCategoria.ArgbFontWatermark = test.NN_ArgbFontWatermark;
                testaCategoria.FlWatermarkPaginaEmptyPdf = test.NN_FlWatermarkPaginaEmptyPdf;
            }
            catch (Exception ex)
            {
                testaCategoria = null;
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetTabelleGestitiByDB");
            }
            return testaCategoria;
        }

        #region VALIDA ELIMINAZIONE CATEGORIA

        /// <summary>
        /// The checks run from most to least blocking. Records in closed or signed lots always
        /// block deletion. Records in open lots, barcode-deposit use and existing records block it
        /// unless the matching flag allows them. On success pathBase holds the base folder for
        /// indexed files. On every failure it is left empty or holds whatever the folder lookup wrote.
        /// </summary>
        public bool ValidaEliminazioneCategoria(bool bCancellareLottiAperti, bool bCancellaCatPerArchiviazioneBarcodeGenerici, bool bCancellaRecordCategoria, out string pathBase)
        {
            //Restituisce false se non è possibile eliminare la categoria, e mette in out pathBase altrimenti
            pathBase = string.Empty;
            try
            {
                // The stored row is found by TestataCAT.Descrizione rather than by code, so the
                // stored description must match the one in memory.
                TestataProspettiva testaPror = TestataProspettiva.GetByDescrizione(TestataCAT.Descrizione);
                if (testaPror == null)
                {
                    ClsException.GestException("Errore: Categoria non trovata nel db!", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                    return false;
                }
                StrutturaProspettive_Collection corpoCatCollection = StrutturaProspettive.GetByCodice(testaPror.Codice);
                // A category with no structure rows fails validation and cannot be cleared for
                // deletion here.
                if ((corpoCatCollection == null || corpoCatCollection.Count <= 0))
                {
                    ClsException.GestException("Il corpo della categoria è nullo / Non esistono righe nel corpo della categoria", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                    return false;
                }
                // Closed and signed lots are tested first and block deletion whatever the caller's
                // flags say.
                if (CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.Chiuso, ClsFramework.CodiceDitta) ||
                    CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.Firmato, ClsFramework.CodiceDitta))
                {
                    ClsException.GestException("Non è possibile cancellare la categoria in quanto possiede dei record associati a lotti chiusi e/o firmati", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                    return false;
                }
                if (CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.Aperto, ClsFramework.CodiceDitta))
                {
                    if (!bCancellareLottiAperti)
                    {
                        ClsException.GestException("ATTENZIONE: la categoria che si intende cancellare possiede dei record collegati a lotti aperti.", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                        return false;
                    }
                }

                // Barcode-deposit use is detected through Barcode_Parametri rows that reference
                // _testaCategoria.Codice.
                if (IsCategoriaPerArchiviazioneBarcodeGenerici())
                {
                    if (!bCancellaCatPerArchiviazioneBarcodeGenerici)
                    {
                        ClsException.GestException("ATTENZIONE: la categoria che si intende cancellare ha è utilizzata per archiviazione dei barcode generici", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                        return false;
                    }
                }
                // GetNumRecordCategoria returns -1 on error, and -1 is not above 0, so a failed
                // count does not stop validation at this step.
                if (GetNumRecordCategoria(TestataCAT.Descrizione) > 0)
                {
                    if (!bCancellaRecordCategoria)
                    {
                        ClsException.GestException("ATTENZIONE: la categoria che si intende cancellare possiede dei record e non è possibile cancellare automaticamente tali record.", enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                        return false;
                    }
                }
                // This check comes last, so pathBase is filled only after every blocking check has
                // passed.
                if (!ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out pathBase))
                {
                    ClsException.GestException("ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie." + Environment.NewLine + "Contattare l'amministratore!",
                                                enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ValidaEliminazioneCategoria");
                return false;
            }
        }

        private DataTable GetFileCollegati()
        {
            // Returns the table of files linked to the category named by TestataCAT.Descrizione in
            // the current company. There is no try block, so exceptions reach the caller.
            return EntityDinamica.GetFileCollegatiACategoria(TestataCAT.Descrizione, ClsFramework.CodiceDitta);
        }

        /// <summary>
        /// The count comes from the dynamic table named by the category prefix and
        /// _testaCategoria.Descrizione. A result of -1 signals an error that has already been
        /// logged, and 0 means an empty table.
        /// </summary>
        public int GetNumRecordCategoria(string descrizioneCategoria)
        {
            try
            {
                return EntityDinamica.GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.Cat, _testaCategoria.Descrizione);
            }
            catch (Exception ex)
            {
                //Errore passato da una funzione chiamata
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNumRecordCategoria");
                return -1;
            }
        }

        /// <summary>
        /// True when at least one Barcode_Parametri row is tied to this category's code. A null or
        /// empty collection gives false, and so does an exception, after it is logged.
        /// </summary>
        public bool IsCategoriaPerArchiviazioneBarcodeGenerici()
        {
            try
            {
                Barcode_Parametri_Collection colBarcodeCategoriaDeposito = Barcode_Parametri.GetByCategoria(_testaCategoria.Codice);
                if (colBarcodeCategoriaDeposito != null && colBarcodeCategoriaDeposito.Count > 0)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "IsCategoriaPerArchiviazioneBarcodeGenerici");
                return false;
            }
        }

        /// <summary>
        /// Maps the lot state to the one-letter code the count query expects: Aperto gives "A",
        /// Chiuso gives "C" and Firmato gives "F". Any other state leaves an empty string. Returns
        /// true when the category has more than 0 records in lots of that state for the company. An
        /// exception is logged and returns false, the same answer as finding no records.
        /// </summary>
        private bool CategoriaPossiedeRecordInLottiConStato(int CodiceCategoria, ClsStrutture.enumStatoLotto enumStatoLotto, string CodiceDitta)
        {
            try
            {
                string stato = string.Empty;
                if (enumStatoLotto == ClsStrutture.enumStatoLotto.Aperto)
                {
                    stato = "A";
                }
                if (enumStatoLotto == ClsStrutture.enumStatoLotto.Chiuso)
                {
                    stato = "C";
                }
                if (enumStatoLotto == ClsStrutture.enumStatoLotto.Firmato)
                {
                    stato = "F";
                }
                int recordInAssociazioneCategoriaLotto = EntityDinamica.GetNumeroRecordAssociazioneLottoCategoria(CodiceCategoria, stato, CodiceDitta);
                if (recordInAssociazioneCategoriaLotto > 0)
                { return true; }
                return false;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "CategoriaPossiedeRecordInLottiConStato");
                return false;
            }
        }

        #endregion VALIDA ELIMINAZIONE CATEGORIA

        #endregion FUNZIONI

        #region CRIPTAZIONE

        /// <summary>
        /// Encrypts every file of the category that is not yet encrypted, after checking that the
        /// category is set up as encrypted. numdocDacriptare receives the row count and
        /// numerodocCriptati the number of successes. A failing file adds a message to errore and
        /// the loop goes on, so the method still returns true. For example, 10 rows with 2 failures
        /// end with counts 10 and 8, true, and two messages. False comes only from a category that
        /// is not encrypted, a failed query, or an exception.
        /// </summary>
        public static bool CriptaCategoria(int codcategoria, ref int numerodocCriptati, ref int numdocDacriptare, ref string errore)
        {
            try
            {
                // The counters are reset first, so any values passed in by reference are
                // discarded.
                numerodocCriptati = 0;
                numdocDacriptare = 0;
                if (!EntityDinamica.bcategoriaCategoriaCriptata(codcategoria))
                {
                    errore = clsErrori.GetErrorDescription(enumErrore.IMPOSTAZIONE_CATEGORIA_ERRATA_ERR,
                                                            EntityDinamica.TrovaNomeCategoria(codcategoria));
                    return false;
                }
                DataTable table = new DataTable();
                bool bErroreInApertura = false;
                // GetByCripto(false, ...) loads the records whose files are not yet encrypted. If
                // it fails with an opening error, errore keeps the text the query wrote. Otherwise
                // a generic query error replaces errore.
                if (!EntityDinamica.GetByCripto(false, codcategoria, ref table, ref errore, out bErroreInApertura))
                {
                    if (!bErroreInApertura)
                        errore = clsErrori.GetErrorDescription(enumErrore.QUERY_INSERITA_SU_DB_ERRATA);
                    return false;
                }
                // Progress is saved as total and current count: first 0 and 0, then the total and
                // 0, then the total and the row number for each row.
                SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' " +
                                               "Cripta file");

                if (table != null && table.Rows.Count > 0)
                {
                    numdocDacriptare = table.Rows.Count;
                    SaveElaborazioneStato(numdocDacriptare, 0, "Elaborazione codice categoria: " + codcategoria + "' " +
                                                               "Cripta file");
                    int nCont = 0;
                    foreach (DataRow row in table.Rows)
                    {
                        nCont++;
                        SaveElaborazioneStato(numdocDacriptare, nCont, "Elaborazione codice categoria: " + codcategoria + "' " +
                                                                       "Cripta file");
                        // The columns are cast directly, so a DBNull value throws. The run then
                        // ends in the catch, with the counters holding the progress made so far.
                        int id = (int)row["IdCampo"];
                        string path = (string)row["PathFile"];
                        bool bFirma = (string)row["FirmaDigitale"] == "S" ? true : false;
                        string codditta = (string)row["CodiceDitta"];
                        string errore1 = "";
                        // true asks CriptaDecriptafile to encrypt. errore1 collects the details
                        // for this file, which are appended after the standard message.
                        if (!CriptaDecriptafile(true, codditta, codcategoria, id, bFirma, path, ref errore1))
                        {
                            errore += clsErrori.GetErrorDescription(enumErrore.ERRORE_CRITTOGRAFIA_ERR,
                                      codcategoria.ToString(), id.ToString()) + " " + errore1;
                        }
                        else
                            numerodocCriptati++;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                errore += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Checks a category in two passes and returns false if any file breaks the rules. Every
        /// problem is added to errore instead of stopping at the first. Records stored as encrypted
        /// must have a file name containing "ENCR_", and records not stored as encrypted must not.
        /// In both passes the archived file must exist on disk, and so must its signed copy when
        /// FirmaDigitale is "S". For example, an unencrypted record whose file is named ENCR_a.pdf
        /// is reported with FILE_DA_CRIPTARE.
        /// </summary>
        public static bool VerificaCategoria(int codcategoria, ref string errore)
        {
            try
            {
                bool Ok = true;

                DataTable table = new DataTable();
                bool bErroreInApertura = false;
                // First pass: GetByCripto(true, ...) loads the records stored as encrypted. On
                // failure errore is handled as in CriptaCategoria.
                if (!EntityDinamica.GetByCripto(true, codcategoria, ref table, ref errore, out bErroreInApertura))
                {
                    if (!bErroreInApertura)
                        errore = clsErrori.GetErrorDescription(enumErrore.QUERY_INSERITA_SU_DB_ERRATA);

                    return false;
                }
                SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' " +
                                               "Verifica file criptati");
                int nCont = 0;
                foreach (DataRow row in table.Rows)
                {
                    nCont++;
                    SaveElaborazioneStato(table.Rows.Count, nCont, "Elaborazione codice categoria: " + codcategoria + "' " +
                                               "Verifica file non criptati");
                    int id = (int)row["IdCampo"];
                    string path = (string)row["PathFile"];
                    bool bFirma = (string)row["FirmaDigitale"] == "S" ? true : false;
                    string codditta = (string)row["CodiceDitta"];

                    // The marker is searched only in the file name, so a folder whose name
                    // contains ENCR_ does not count.
                    string pathfull = ClsGestoreFiles.GetPathAssoluto(path, false);
                    string pathfirmafull = "";
                    if (!Path.GetFileName(pathfull).Contains("ENCR_"))
                    {
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_COMPLIANT_ERR,
                                  EntityDinamica.TrovaNomeCategoria(codcategoria), id.ToString(), pathfull) + Environment.NewLine;
                        Ok = false;
                    }
                    if (bFirma)
                    {
                        ClsDocumento doc = new ClsDocumento();
                        // The signed copy's path is derived from the archived path. It is built
                        // and tested only for signed records; otherwise pathfirmafull stays empty.
                        pathfirmafull = doc.GetPathFirmatoDaArchiviato(pathfull);
                        if (!Path.GetFileName(pathfirmafull).Contains("ENCR_"))
                        {
                            errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_COMPLIANT_ERR,
                                  EntityDinamica.TrovaNomeCategoria(codcategoria), id.ToString(), pathfirmafull) + Environment.NewLine;
                            Ok = false;
                        }
                    }
                    // Existence is checked apart from the name test, so one record can add several
                    // messages.
                    if (!ClsGestoreFiles.EsistenzaFile(pathfull, true))
                    {
                        errore += EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + id.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_TROVATO_ERR, pathfull) + Environment.NewLine;
                        Ok = false;
                    }
                    if (bFirma && !ClsGestoreFiles.EsistenzaFile(pathfirmafull, true))
                    {
                        errore += EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + id.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_TROVATO_ERR, pathfirmafull) + Environment.NewLine;
                        Ok = false;
                    }
                }
                //Metodo che tira giù tutti i file non criptati per verificare che siano fisicamente esistenti
                if (!EntityDinamica.GetByCripto(false, codcategoria, ref table, ref errore, out bErroreInApertura))
                {
                    // A failure of the second query returns false even if the first pass found
                    // nothing wrong.
                    if (!bErroreInApertura)
                        errore = clsErrori.GetErrorDescription(enumErrore.QUERY_INSERITA_SU_DB_ERRATA);
                    return false;
                }
                // Second pass: the same table variable now holds the records not stored as
                // encrypted, and the counter starts again from 0.
                SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' " +
                                               "Verifica file criptati");
                nCont = 0;
                foreach (DataRow row in table.Rows)
                {
                    nCont++;
                    SaveElaborazioneStato(table.Rows.Count, nCont, "Elaborazione codice categoria: " + codcategoria + "' " +
                                                                   "Verifica file non criptati");
                    int id = (int)row["IdCampo"];
                    string path = (string)row["PathFile"];
                    bool bFirma = (string)row["FirmaDigitale"] == "S" ? true : false;
                    string codditta = (string)row["CodiceDitta"];

                    string pathfull = ClsGestoreFiles.GetPathAssoluto(path, false);
                    string pathfirmafull = "";
                    // Here the rule is reversed: a file name carrying the ENCR_ marker on a record
                    // not stored as encrypted counts as a mismatch.
                    if (Path.GetFileName(pathfull).Contains("ENCR_"))
                    {
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_DA_CRIPTARE,
                                  EntityDinamica.TrovaNomeCategoria(codcategoria), id.ToString(), pathfull) + Environment.NewLine;
                        Ok = false;
                    }
                    if (bFirma)
                    {
                        ClsDocumento doc = new ClsDocumento();
                        pathfirmafull = doc.GetPathFirmatoDaArchiviato(pathfull);
                        if (Path.GetFileName(pathfirmafull).Contains("ENCR_"))
                        {
                            errore += clsErrori.GetErrorDescription(enumErrore.FILE_DA_CRIPTARE,
                                  EntityDinamica.TrovaNomeCategoria(codcategoria), id.ToString(), pathfirmafull) + Environment.NewLine;
                            Ok = false;
                        }
                    }
                    if (!ClsGestoreFiles.EsistenzaFile(pathfull, true))
                    {
                        errore += EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + id.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_TROVATO_ERR, pathfull) + Environment.NewLine;
                        Ok = false;
                    }
                    if (bFirma && !ClsGestoreFiles.EsistenzaFile(pathfirmafull, true))
                    {
                        errore += EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + id.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(enumErrore.FILE_NON_TROVATO_ERR, pathfirmafull) + Environment.NewLine;
                        Ok = false;
                    }
                }
                // Ok is still true only when neither pass added a problem.
                return Ok;
            }
            catch (Exception ex)
            {
                errore += ex.ToString();
                return false;
            }
        }

        #endregion
    }
}

/*
 * Holds one document category in memory and moves it to and from the persistence layer: its
 * header, its list of fields, file-name rules, company and group rights, user visibility,
 * document-type association, barcode mapping and watermark parameters. Saving and deleting both
 * follow the same path: validate, convert the in-memory objects into database rows with
 * ValorizzaDB_ByClsCategoria, then pass every row set to EntityDinamica in a single call. Failures
 * are logged through ClsException.GestException and returned as false or null instead of being
 * thrown. Record queries first require a header code, then ask ClsSecurity for the current login's
 * permission and skip the visibility check for administrators. GetDocumentiCategoria assembles its
 * own paged SQL over the category's table.
 */
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFiles;
using System.Data;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public partial class ClsCategoria : Cls_Base
    {
        #region ClsCategoria - ATTRIBUTI
        private const string NomeClasse = "ClsCategoria";
        private int _iMaxNumCampo;
        /// <summary>
        /// Static, so this sender and the handler below are shared by every ClsCategoria in the
        /// process, not held per instance.
        /// </summary>
        public static object senderStatico;
        public static EventHandler<EventArgsElaborazione> OnElaborazioneStato;
        #endregion

        #region Inizializzazione 

        /// <summary>
        /// The header and the document-type association get the same sender as the base class, so
        /// their events reach the same handler. The field list is not created here and stays null
        /// until CorpoCAT is assigned.
        /// </summary>
        public ClsCategoria(object senderPerGestore = null) 
            : base(senderPerGestore)
        {
            _testaCategoria = new TestaCategoria(senderPerGestore);         // CreaEoggetto con il sender x gestione eventi
            _associazioneTipoDocumento = new ClsAssCategoriaTipoDocumento(senderPerGestore);    // CreaEoggetto con il sender x gestione eventi

            // Rights are read at construction for object code 0 and the current
            // ClsFramework.CodiceDitta, so a fresh instance starts with whatever is stored under
            // code 0, not with empty lists.
            _lstDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", 0);
            _lstDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", 0);
            _regolaNomeFile = new List<ClsRegolaNomeFile>();
            // Visibility and barcode mapping start as null, while the rule and watermark lists
            // start empty, so code that reads the first two must allow for null.
            _utenteVisibilita = null;

            _barcodeMappatura = null;

            _parametriWatermark = new List<ClsParametriWatermark>();
        
        }

        #endregion

        public int iMaxNumCampo
        {
            get { return _iMaxNumCampo; }
            set { _iMaxNumCampo = value; }
        }

        #region Categoria - ATTRIBUTI
        private TestaCategoria _testaCategoria;
        private List<CorpoCategoria> _corpoCategoria;
        private List<ClsRegolaNomeFile> _regolaNomeFile;

        private List<ClsDirittiGruppi> _lstDirittiGruppi;
        private List<ClsDirittiDitta> _lstDirittiDitta;
        private List<ClsUtenteVisibilita> _utenteVisibilita;

        private ClsAssCategoriaTipoDocumento _associazioneTipoDocumento;

        private List<ClsBarcodeMappatura> _barcodeMappatura;
        private List<ClsParametriWatermark> _parametriWatermark;
        #endregion

        #region Categoria - PROPRIETA'

        public TestaCategoria TestataCAT
        {
            get { return _testaCategoria; }
            set { _testaCategoria = value; }
        }
        public List<CorpoCategoria> CorpoCAT
        {
            get { return _corpoCategoria; }
            set { _corpoCategoria = value; }
        }

        public List<ClsRegolaNomeFile> RegolaNomeFile
        {
            get { return _regolaNomeFile; }
            set { _regolaNomeFile = value; }
        }

        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get { return _lstDirittiGruppi; }
            set { _lstDirittiGruppi = value; }
        }

        public List<ClsDirittiDitta> DirittiDitta
        {
            get { return _lstDirittiDitta; }
            set { _lstDirittiDitta = value; }
        }

        public List<ClsUtenteVisibilita> UtenteVisibilita
        {
            get { return _utenteVisibilita; }
            set { _utenteVisibilita = value; }
        }

        public ClsAssCategoriaTipoDocumento AssociazioneTipoDocumento
        {
            get { return _associazioneTipoDocumento; }
            set { _associazioneTipoDocumento = value; }
        }

        public List<ClsBarcodeMappatura> BarcodeMappatura
        {
            get { return _barcodeMappatura; }
            set { _barcodeMappatura = value; }
        }

        public List<ClsParametriWatermark> ParametriWatermark
        {
            get { return _parametriWatermark; }
            set { _parametriWatermark = value; }
        }

        #endregion

        #region Salvataggio Categoria

        /// <summary>
        /// Passes false for bByPassControlli, so the full validation in ValidaDati runs.
        /// </summary>
        public bool SalvaCategoria(ClsStrutture.enumOperazione operazione)
        {
            return SalvaCategoria(operazione, false);
        }

        /// <summary>
        /// Returns true only if validation, conversion to database rows and the database write all
        /// succeed. Each failure path logs its own message and returns false.
        /// </summary>
        public bool SalvaCategoria(ClsStrutture.enumOperazione operazione, bool bByPassControlli)
        {
            try
            {
                // A false result from ValidaDati ends the save before anything is written. The
                // bypass flag is forwarded to it unchanged.
                if (!ValidaDati(operazione, bByPassControlli))
                {
                    return false;
                }

                // Runs after validation and before conversion, so whatever it adds to the category
                // is included in the rows built next.
                AggiungiCampiDiSistema(); 

                // These starting instances are only placeholders: each is an out argument below
                // and is replaced by whatever ValorizzaDB_ByClsCategoria assigns.
                TestataProspettiva testaCategoria = new TestataProspettiva();
                List<StrutturaProspettive> corpoCategoria = new List<StrutturaProspettive>();
                List<DirittiDitta> lstDirittiDitta = new List<DirittiDitta>();
                List<DirittiGruppi> lstDirittiGruppi = new List<DirittiGruppi>();
                List<RegolaNomeFile> lstRegolaNomeFile = new List<RegolaNomeFile>();
                List<ParametriWatermark> lstParametriWatermark = new List<ParametriWatermark>();

                List<UtenteVisibilita> lstUtenteVisibilita = new List<UtenteVisibilita>();

                AS_Categorie assCategorie = new AS_Categorie();
                List<AS_CampiCategorie> lstCampiCategorie = new List<AS_CampiCategorie>();

                List<Model.DB.ClsBarcodeMappatura> lstBarcodeMappatura = new List<Model.DB.ClsBarcodeMappatura>();

                // Conversion depends on the operation kind. If it returns false the method returns
                // false without writing; any message is left to the conversion step.
                if (ValorizzaDB_ByClsCategoria(operazione, out testaCategoria, out corpoCategoria, out lstDirittiGruppi, out lstDirittiDitta, out lstRegolaNomeFile, out lstUtenteVisibilita,
                    out assCategorie,
                     out lstCampiCategorie, out lstBarcodeMappatura, out lstParametriWatermark))
                {
                    string sErrore = String.Empty;
                    sErrore = String.Empty;
                    bool bEliminaCampiQuery;

                    // A single call writes the header, fields, rights, rules, visibility,
                    // association, barcode mapping and watermark sets. On failure, sErrore and
                    // bEliminaCampiQuery decide which message is logged.
                    if (!EntityDinamica.EseguiSalvataggioCategoria(operazione, testaCategoria, corpoCategoria, lstDirittiGruppi, lstDirittiDitta, lstRegolaNomeFile, lstUtenteVisibilita,
                        assCategorie,
                        lstCampiCategorie,
                        lstBarcodeMappatura, out sErrore, out bEliminaCampiQuery, lstParametriWatermark))
                    {
                        // This flag takes priority over any text in sErrore. The message is
                        // rebuilt from the category code, so the cause reported is the query
                        // fields that still have to be removed.
                        if (bEliminaCampiQuery)
                        {
                            sErrore = Lanveren.BusinessObject.Utilities.Utility.clsErrori.GetErrorDescription(enumErrore.CampiQueryDaEliminare, new string[] { testaCategoria.Codice.ToString() });
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(sErrore, enumErrorType.ERRORE, "SalvaCategoria");
                            return false;
                        }
                        else
                        {
                            if (sErrore != string.Empty)
                            {
                                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(sErrore, enumErrorType.ERRORE, "SalvaCategoria");
                                return false;
                            }
                            else
                            {
                                // Fallback when the write failed but returned no description.
                                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Errore nel salvataggio categoria.", enumErrorType.ERRORE, "SalvaCategoria");
                                return false;
                            }
                        }
                    }
                }
                else
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Any exception, including one thrown inside the steps above, is logged with its
                // full text and becomes a false result.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "SalvaCategoria");
                return false;
            }
        }

        #endregion

        #region Generiche Categoria

        /// <summary>
        /// Keeps only the rules for which ValidaRegola passes against the given field list. The
        /// error texts of the rejected rules are joined with no separator. Example: with three
        /// rules where only the second fails with "X", two rules come back and errore is "X". An
        /// empty input gives an empty list and an empty errore.
        /// </summary>
        private List<ClsRegolaNomeFile> Valida(List<ClsRegolaNomeFile> lstRegolaNomeFile, List<CorpoCategoria> list, out string errore)
        {
            errore = "";
            List<ClsRegolaNomeFile> lstRegoleConValidita = new List<ClsRegolaNomeFile>();
            foreach (ClsRegolaNomeFile item in lstRegolaNomeFile)
            {
                string error = "";
                if (item.ValidaRegola(list, out error))
                {
                    lstRegoleConValidita.Add(item);
                }
                else
                {
                    errore += error;
                }
            }
            return lstRegoleConValidita;
        }
        /// <summary>
        /// Same filtering as Valida, applied to watermark parameters: the items that pass are
        /// returned, and the failure texts are joined into errore.
        /// </summary>
        private List<ClsParametriWatermark> ValidaParametriWatermark(List<ClsParametriWatermark> lstParametriWatermark, List<CorpoCategoria> list, out string errore)
        {
            errore = "";
            List<ClsParametriWatermark> lstParametriWatermarkCAT = new List<ClsParametriWatermark>();
            foreach (ClsParametriWatermark item in lstParametriWatermark)
            {
                string error = "";
                if (item.ValidaParametriWatermark(list, out error))
                {
                    lstParametriWatermarkCAT.Add(item);
                }
                else
                {
                    errore += error;
                }
            }
            return lstParametriWatermarkCAT;
        }
        #endregion

        #region Eliminazione Categoria
        /// <summary>
        /// Order matters: validation with the three flags, then the linked files, then conversion
        /// with CAT_ELIMINA, then the database delete, and only then the cleanup of document types
        /// and notification fields. Returns false at the first failed step.
        /// </summary>
        public bool EliminaCategoria(bool bCancellareLottiAperti, bool bCancellaCatPerArchiviazioneBarcodeGenerici, bool bCancellaRecordCategoria)
        {
            string errore = String.Empty;
            try
            {
                if (ValidaEliminazioneCategoria(bCancellareLottiAperti, bCancellaCatPerArchiviazioneBarcodeGenerici, bCancellaRecordCategoria, out errore))
                {
                    List<string> lstNomiFileDaEliminare = new List<string>();
                    List<string> lstIdFileDaEliminare = new List<string>();
                    List<Boolean> lstEliminaInUltimaRevisione = new List<Boolean>();
                    string nomiFiles = string.Empty;

                    // Each row of the table describes one file linked to the category. Column 0 is
                    // used as the file identifier and the "Descrizione" column as its display
                    // name.
                    DataTable li = GetFileCollegati();
                    if (li != null && li.Rows.Count > 0)
                    {
                        string PathFileDeassociati = String.Empty;
                        // If the folder for unlinked files cannot be found, deletion stops here,
                        // before any database change.
                        if (!ClsGestoreFiles.TrovaCartellaFileDeassociati(out PathFileDeassociati, ClsStrutture.enumTipoScollegamento.CancellaRecord))
                        {
                            return false;
                        }

                        // Builds three parallel lists with one entry per linked row, plus a " -
                        // "-separated string of descriptions.
                        foreach (DataRow d in li.Rows)
                        {
                            // The path is the unlinked-files folder, a backslash, and the
                            // identifier from column 0. Example: folder "C:\Dep" and identifier
                            // "57" give "C:\Dep\57".
                            string origPath = PathFileDeassociati + "\\" + d[0].ToString();
                            lstNomiFileDaEliminare.Add(origPath);
                            lstIdFileDaEliminare.Add(d[0].ToString());
                            nomiFiles = nomiFiles + " - " + d["Descrizione"].ToString();
                            bool bl = false;
                            // Every entry is false, whatever the row contains.
                            lstEliminaInUltimaRevisione.Add(bl);
                        }
                    }
                    TestataProspettiva testaCategoria = new TestataProspettiva();
                    List<StrutturaProspettive> corpoCategoria = new List<StrutturaProspettive>();
                    List<DirittiGruppi> lstDirittiGruppi = new List<DirittiGruppi>();
                    List<DirittiDitta> lstDirittiDitta = new List<DirittiDitta>();
                    List<RegolaNomeFile> lstRegolaNomeFile = new List<RegolaNomeFile>();
                    List<ParametriWatermark> lstParametriWatermark = new List<ParametriWatermark>();

                    List<UtenteVisibilita> lstUtenteVisibilita = new List<UtenteVisibilita>();
                    AS_Categorie assCategorie = new AS_Categorie();
                    List<AS_CampiCategorie> lstCampiCategorie = new List<AS_CampiCategorie>();
                    List<Model.DB.ClsBarcodeMappatura> lstBarcodeMappatura = new List<Model.DB.ClsBarcodeMappatura>();

                    // The CAT_ELIMINA operation is passed so the conversion builds rows for a
                    // delete, not for a save.
                    if (ValorizzaDB_ByClsCategoria(ClsStrutture.enumOperazione.CAT_ELIMINA, out testaCategoria, out corpoCategoria, out lstDirittiGruppi, out lstDirittiDitta,
                        out lstRegolaNomeFile, out lstUtenteVisibilita,
                        out assCategorie,
                        out lstCampiCategorie, out lstBarcodeMappatura, out lstParametriWatermark))
                    {
                        string sErrore = string.Empty;
                        // The current company code is passed along with the converted rows. On
                        // failure, the text returned in sErrore is logged.
                        if (!EntityDinamica.EliminaCategoria(ClsFramework.CodiceDitta, testaCategoria, corpoCategoria, lstDirittiDitta, lstDirittiGruppi, lstRegolaNomeFile, lstUtenteVisibilita,
                            assCategorie, lstCampiCategorie, lstBarcodeMappatura, out sErrore, lstParametriWatermark))
                        {
                            ClsException.GestException(sErrore, enumErrorType.ERRORE, "EliminaCategoria");
                            return false;
                        }

                        // Every document type that points to the deleted category is set back to
                        // category 0 and saved one at a time. This runs after the delete has
                        // succeeded, so an exception here still yields false even though the
                        // category rows are already gone.
                        FE_TipoDocumento_Collection lst = FE_TipoDocumento.GetAllCollection();
                        if (lst != null)
                            foreach (FE_TipoDocumento item in lst)
                            {
                                if (item.CodiceCategoria == testaCategoria.Codice)
                                {
                                    item.CodiceCategoria = 0;
                                    item.Update();
                                }
                            }

                        // Notification fields for this company and category are deleted one record
                        // at a time. A null collection means there is nothing to delete.
                        CampiNotifiche_Collection cell = CampiNotifiche.GetByCodiceCategoria(ClsFramework.CodiceDitta, testaCategoria.Codice);
                        if (cell != null)
                            foreach (CampiNotifiche item in cell)
                            {
                                item.Delete();
                            }
                    }
                    else
                    {
                        return false;
                    }
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "EliminaCategoria");
                return false;
            }
        }
        #endregion

        #region Ricerca Categoria e Ricerca Record

        public List<TestaCategoria> GetTestataCategoriaRead()
        {
            return null;
        }
        public List<TestaCategoria> GetTestataCategoriaWrite()
        {
            return null;
        }
        /// <summary>
        /// Static wrapper: any exception from the lookup is logged, and an empty string is returned
        /// in place of a description.
        /// </summary>
        public static string GetDescrizioneCategoria(object par_Codice)
        {
            try
            {
                return TestataProspettiva.GetDescrizioneCategoria(par_Codice);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDescrizioneCategoria");
                return "";
            }

        }

        /// <summary>
        /// Returns the first field whose Nome equals nomeColonna exactly (case-sensitive), or null.
        /// If CorpoCAT was never assigned, the lookup throws; the exception is caught, logged, and
        /// null is returned.
        /// </summary>
        public CorpoCategoria GetCorpoByNomeColonna(string nomeColonna)
        {
            try
            {
                CorpoCategoria elemento = _corpoCategoria.Find(delegate (CorpoCategoria c) { return c.Nome.Equals(nomeColonna); });

                if (elemento != null)
                    return elemento;
                else
                    return null;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetCorpoByNomeColonna");
                return null;
            }
        }

        /// <summary>
        /// err is empty on success. When an exception occurs, err gets its message and the result
        /// is null, with no log entry.
        /// </summary>
        public static System.Data.DataTable GetRecordCategoriaByLotto(int codCategoria, int codLotto, out String err)
        {
            err = "";
            try
            {
                DataTable dt = new DataTable();

                return EntityDinamica.GetCategoriaByCodiceLotto(codCategoria, codLotto, out err);
            }
            catch (Exception exc)
            {
                err = exc.Message;
                return null;
            }
        }


        /// <summary>
        /// Returns false if the header has no code (null or 0), and logs a warning in that case.
        /// Administrators skip the visibility check. The category code is passed twice to
        /// EntityDinamica.ControlloEsistenzaRecordInCategoria. If an exception occurs the result
        /// stays false.
        /// </summary>
        public bool ControlloEsistenzaRecordInCategoria(bool bIsPaginato, int iTop, List<ClsFiltroGenerico> lstFiltro, string filtroAndOr, string[] ordinamento, string campiVisibili)
        {
            bool bReturn = false;
            try
            {
                if (TestataCAT.Codice == null || TestataCAT.Codice == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.CategoriaNonSpecificata, enumErrorType.ATTENZIONE);
                    return false;
                }

                DataTable dt = new DataTable();

                string err = String.Empty;

                enumPermessi permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, enumTipoDiOggetto.Categoria, Convert.ToInt32(this.TestataCAT.Codice));

                bool bControllaVisibilita = true;

                if (permesso == enumPermessi.AMMINISTRATORE)
                    bControllaVisibilita = false;

                bReturn = EntityDinamica.ControlloEsistenzaRecordInCategoria(bIsPaginato, iTop, Convert.ToInt32(this.TestataCAT.Codice), lstFiltro, ordinamento, campiVisibili, filtroAndOr, bControllaVisibilita, ClsFramework.Login, Convert.ToInt32(this.TestataCAT.Codice), out err);
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ControlloEsistenzaRecordInCategoria");

            }

            return bReturn;
        }

        /// <summary>
        /// Returns one page of records for the category, each row carrying the total row count, or
        /// null if an error occurs. The category header is read by primary key before any check,
        /// and its description supplies the table name.
        /// </summary>
        public DataTable GetDocumentiCategoria(int idCategoria, List<ClsFiltroGenerico> filtriGenerici, int offsetRecord, int topRecord, string ordinamento, string filtro_and_or)
        {
            string filtri = string.Empty;
            string filtri2 = string.Empty;
            string filtriVisibilitaEstesa = string.Empty;
            string nomiFile = string.Empty;

            var CategoriaDescr = TestataProspettiva.GetByPk(idCategoria);
            DataTable dt = new DataTable();


            //verifica se e' richiesto un filtro di visibilita
            if (ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, enumTipoDiOggetto.Categoria, Convert.ToInt32(CategoriaDescr.NN_Codice)) == enumPermessi.AMMINISTRATORE)
            {
                // This runs only when the login has AMMINISTRATORE permission on the category. If
                // the resulting clause is empty, the method returns null and builds no query.
                filtriVisibilitaEstesa = EntityDinamica.EstraiWhereVisibilitaEstesa(ClsFramework.Login, idCategoria, ClsFramework.CodiceDitta, false, enumPermessi.AMMINISTRATORE);
                if (String.IsNullOrEmpty(filtriVisibilitaEstesa))
                {
                    return null;
                }
            }

            String sSelectOp = String.Empty;
            // Row numbers run from newest DataUltimaModifica down. IdCampo breaks ties, so rows
            // with equal timestamps keep a fixed order across pages.
            String sSelectOpRegola = ";WITH My_CTE AS (SELECT rtrim(ltrim(T1.NomeFileOriginale)) as NomeFileOriginaleRegola ,T1.* ,ROW_NUMBER() OVER(ORDER BY DataUltimaModifica DESC, IdCampo DESC) AS row_number ";
            String sFromOp = String.Empty;
            // The table name is the _BF_ prefix plus the category description, with "]" doubled so
            // the name stays inside the bracket quotes. Example: the description "A]B" becomes
            // "A]]B". The join keeps only saved-document rows marked PRINCIPALE = 'S' for this
            // category.
            sFromOp = "FROM  [" + (ClsStrutture.Prefisso._BF_ + CategoriaDescr.Descrizione).Replace("]", "]]") + "] T1 LEFT OUTER JOIN BUS_SalvataggioDoc T2 ON T1.IdCampo = T2.ChiaveRecordCategoria  AND T2.CodiceCategoria = " + idCategoria.ToString() + " AND T2.PRINCIPALE = 'S' ";

            // User filters are built only when the list has items; otherwise filtri stays empty.
            if (filtriGenerici != null && filtriGenerici.Count > 0)
            {
                filtri = string.Empty;
                filtri = EntityDinamica.CostruisciFiltri(filtriGenerici, filtro_and_or);
            }

            try
            {
                List<ClsFiltroGenerico> listaFiltriObbligatori = new List<ClsFiltroGenerico>();

                // The mandatory filters are added only if the category loads by code. They always
                // include a company filter, and also require "Ultima Revisione" = 'S' when the
                // category has a field with that name.
                if (ValorizzaClasseCategoriaByCodice(idCategoria))
                {

                    ClsFiltroGenerico fil = new ClsFiltroGenerico();
                    fil.NomeFiltro = "CodiceDitta";
                    fil.Operatore = "=";
                    fil.Valore = ClsFramework.CodiceDitta;
                    fil.Tipo = Tipo.GetTipoGenericByLettera("A");
                    listaFiltriObbligatori.Add(fil);

                    ClsFiltroGenerico filtroUltimaRev = new ClsFiltroGenerico();

                    CorpoCategoria corpoUltimaRev = CorpoCAT.Find(delegate (CorpoCategoria c) { return c.Nome == "Ultima Revisione"; });
                    if (corpoUltimaRev != null)
                    {
                        filtroUltimaRev.NomeFiltro = corpoUltimaRev.Nome;
                        filtroUltimaRev.Tipo = Tipo.GetTipoGenericByLettera(corpoUltimaRev.Tipo);
                        filtroUltimaRev.Operatore = "=";
                        filtroUltimaRev.Valore = "S";

                        listaFiltriObbligatori.Add(filtroUltimaRev);
                    }
                }

                if (filtri != string.Empty)
                {
                    // The mandatory clause is built on alias T1, and its WHERE is turned into AND
                    // so it can be appended to the user clause.
                    filtri2 = EntityDinamica.CostruisciFiltri(listaFiltriObbligatori, " AND ", true, "T1").Replace("WHERE", "AND");

                    // A user clause that is only "WHERE" gets " 1=1 " so the parentheses added
                    // next enclose a valid condition.
                    if (filtri.Trim().ToLower() == "WHERE".ToLower())
                        filtri = filtri + " 1=1 ";
                    // Wrapping the user conditions keeps their ORs from overriding the mandatory
                    // ANDs. Example: "WHERE a=1 OR b=2" becomes "WHERE ( a=1 OR b=2) AND ...".
                    filtri = filtri.Replace("WHERE", "WHERE (") + ")";
                    filtri = filtri + " " + filtri2;
                }
                else
                {
                    // With no user filters, only the mandatory ones are used. If the category did
                    // not load, this list is empty.
                    filtri = EntityDinamica.CostruisciFiltri(listaFiltriObbligatori, " AND ", true, "T1");
                }

                sSelectOp = sSelectOpRegola + sFromOp + filtri;

                // Filtro aggiunto per visibilita estesa
                if (!String.IsNullOrEmpty(filtriVisibilitaEstesa))
                {
                    // Uses WHERE when no filter clause was produced and AND otherwise, so the
                    // visibility condition joins the existing clause.
                    if (String.IsNullOrEmpty(filtri))
                    {
                        sSelectOp += " WHERE ";
                    }
                    else
                    {
                        sSelectOp += " AND ";
                    }
                    sSelectOp += "(" + filtriVisibilitaEstesa + ")";
                }


                // Closes the CTE, adds the total row count to every row, and keeps row numbers
                // above offset up to offset plus top. Example: offset 20 and top 10 select rows 21
                // to 30.
                sSelectOp += ") SELECT *, (SELECT COUNT(*) FROM My_CTE) as RowsCount FROM My_CTE WHERE row_number > " + offsetRecord.ToString() +
                     "AND row_number <= " + (offsetRecord + topRecord).ToString() + ";";

                // The mandatory filters are only needed to build the text, so the list is cleared
                // before the query runs.
                listaFiltriObbligatori.Clear();
                dt = TnetSql.ExecuteReader(sSelectOp);

                // The table is passed by ref, so this call may change or replace the rows returned
                // below. It also fills nomiFile.
                ClsDocumento.GetNomeFileconRegola(idCategoria, ref dt, ref nomiFile);

                return dt;
            }
            catch(Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetDocumentiCategoria");
                return null;

            }
            finally
            {
                CategoriaDescr = null;
                dt.Dispose();
            }

            
        }
        

        /// <summary>
        /// Static pass-through to EntityDinamica. The company code, category and the list of source
        /// field identifiers are forwarded unchanged.
        /// </summary>
        public static string GetIdCampoStessoPadre(string Codditta, int idCategoria, string ElencoIdCampoOrigine)
        {
            return EntityDinamica.GetIdCampoStessoPadre(Codditta, idCategoria, ElencoIdCampoOrigine);
        }

        #region GetRecordCategoria
        /// <summary>
        /// Defaults to " AND " joining, no ordering, all fields, and bCount false.
        /// </summary>
        public DataTable GetRecordCategoria(bool bIsPaginato, int iTop, List<ClsFiltroGenerico> lstFiltro, string filtroAndOr = " AND ", string[] ordinamento = null, string campiVisibili = "")
        {
            return GetRecordCategoria(bIsPaginato, iTop, lstFiltro, filtroAndOr, ordinamento, campiVisibili, false);
        }

        /// <summary>
        /// Applies the same code check and administrator rule as
        /// ControlloEsistenzaRecordInCategoria. If EntityDinamica reports a non-empty err, it is
        /// logged with an "Errore: " prefix and null is returned instead of a partial table.
        /// </summary>
        public DataTable GetRecordCategoria(bool bIsPaginato, int iTop, List<ClsFiltroGenerico> lstFiltro, string filtroAndOr, string[] ordinamento, string campiVisibili, bool bCount)
        {
            try
            {
                if (TestataCAT.Codice == null || TestataCAT.Codice == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.CategoriaNonSpecificata, enumErrorType.ATTENZIONE);
                    return null;
                }

                DataTable dt = new DataTable();

                string err = String.Empty;

                enumPermessi permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, enumTipoDiOggetto.Categoria, Convert.ToInt32(this.TestataCAT.Codice));

                bool bControllaVisibilita = true;

                if (permesso == enumPermessi.AMMINISTRATORE)
                    bControllaVisibilita = false;

                // bCount is forwarded to EntityDinamica.GetCategoria along with the category code,
                // filters, ordering, visible fields and the current login.
                dt = EntityDinamica.GetCategoria(bIsPaginato, iTop, Convert.ToInt32(this.TestataCAT.Codice), lstFiltro, ordinamento, campiVisibili, filtroAndOr, bControllaVisibilita, ClsFramework.Login, Convert.ToInt32(this.TestataCAT.Codice),bCount, out err);


                if (err.Equals(String.Empty))
                {
                    return dt;                   
                }

                else
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Errore: " + err, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetRecordCategoria");
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetRecordCategoria");
                return null;
            }
        }
        #endregion

        #region GetRecordCategoria_NonCollegatoLotti
        /// <summary>
        /// Same checks and error handling as GetRecordCategoria, but it calls the GetCategoria
        /// overload that takes no bCount argument.
        /// </summary>
        public DataTable GetRecordCategoria_NonCollegatoLotti(bool bIsPaginato, int iTop, List<ClsFiltroGenerico> lstFiltro, string filtroAndOr, string[] ordinamento, string campiVisibili)
        {
            try
            {
                if (TestataCAT.Codice == null || TestataCAT.Codice == 0)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(enumErrore.CategoriaNonSpecificata, enumErrorType.ATTENZIONE);
                    return null;
                }

                DataTable dt = new DataTable();

                string err = String.Empty;

                enumPermessi permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, enumTipoDiOggetto.Categoria, Convert.ToInt32(this.TestataCAT.Codice));

                bool bControllaVisibilita = true;

                if (permesso == enumPermessi.AMMINISTRATORE)
                    bControllaVisibilita = false;

                dt = EntityDinamica.GetCategoria(bIsPaginato, iTop, Convert.ToInt32(this.TestataCAT.Codice), lstFiltro, ordinamento, campiVisibili, filtroAndOr, bControllaVisibilita, ClsFramework.Login, Convert.ToInt32(this.TestataCAT.Codice), out err);

                if (err.Equals(String.Empty))
                {
                    return dt;
                }
                else
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Errore: " + err, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetRecordCategoria_NonCollegatoLotti");
                    return null;
                }
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "GetRecordCategoria_NonCollegatoLotti");
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Returns true when the field is linked to a document-type field for substitute archiving,
        /// and logs that case as an error. Returns false when there is no association body, when
        /// nothing matches, or when an exception occurs, so a failure reads as "not associated".
        /// </summary>
        public bool IsCampoAssociatoPerArchiviazioneSostitutiva(CorpoCategoria c)
        {
            try
            {
                if (_associazioneTipoDocumento.CorpoAssociazione != null)
                {
                    // Primary-key fields with a non-zero CodCampo are matched on table and group
                    // code, which also catches their decoded fields. Any other field is matched on
                    // NumCampo and must have a document-type code.
                    if (c.ChiavePrimaria && c.CodCampo != 0) //Se è chiave primaria cerco per codCampo
                    {
                        if (_associazioneTipoDocumento.CorpoAssociazione.Find(delegate (CorpoAssCategoriaTipoDocumento x) { return (x.CatCodTabella == c.CodTabella) && (x.CatCodGruppo == c.CodGruppo) && (x.TPCodCampoTipoDocumento != null); }) != null)
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Il campo è associato/possiede dei campi decodificati che sono associati ad un campo tipologia documento per l'archiviazione sostitutiva", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "IsCampoAssociatoPerArchiviazioneSostitutiva");
                            return true; //campo associato
                        }
                    } //Se non lo è cerco per numCampo
                    else if (_associazioneTipoDocumento.CorpoAssociazione.Find(delegate (CorpoAssCategoriaTipoDocumento x) { return (x.CatNumCampo == c.NumCampo) && (x.TPCodTipoDocumento != null); }) != null)
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Il campo è associato ad un campo tipologia documento per l'archiviazione sostitutiva", Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "IsCampoAssociatoPerArchiviazioneSostitutiva");
                        return true; //campo associato
                    }
                    return false;  //campo non associato

                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException("Si è verificata la seguente eccezione nella routine di controllo campo categoria associato per archiviazione sostitutiva: " + ex.ToString(), Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE, "IsCampoAssociatoPerArchiviazioneSostitutiva");
                return false;
            }
        }

        #endregion
    }
}

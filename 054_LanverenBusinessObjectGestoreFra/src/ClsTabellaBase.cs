/*
 * Holds one dynamic base table in memory (header, visible and hidden field definitions, group and
 * company rights) and converts it to and from the DB model types. The code constructor or
 * ValorizzaClasseTabellaByCodice must fill these members first, since most instance methods read
 * them without checks. Create and modify run ValidaDati, then AggiungiCampiDiSistema, then
 * ValorizzaDB_ByClsTabellaBase, then an EntityDinamica call. The class also reorders fields by
 * Posizione, validates single column values, builds equality filters and reads or writes rows
 * through EntityDinamica. Most methods report exceptions via ClsException.GestException and return
 * false, null or -1.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Model.DB;
using System.Data;
using Utility = Lanveren.BusinessObject.Utilities.Utility;

namespace Lanveren.BusinessObject.GestoreFramework
{
    /// <summary>
    /// Builds on Cls_Base, whose senderPerGestore value this class passes on to new headers, field
    /// rows and CorpoCategoria before calling into them.
    /// </summary>
    public class ClsTabellaBase : Cls_Base
    {
        #region Membri

        private const string NomeClasse = "ClsTabellaBase";
        public static Object senderStatico = null;
        /// <summary>
        /// Header of the loaded table. Validation, conversion and every dynamic-table query read
        /// it, mostly its Codice, Descrizione and Generale, without checking it for null.
        /// </summary>
        private TestaTabellaBase _testaTabellaBase;
        /// <summary>
        /// Field definitions the caller edits. ValorizzaClasseTabellaByCodice fills it with visible
        /// fields only, while the code constructor puts every field here. OrdinaCorpoByPosizione
        /// may replace this field with a newly built list and leave the old one empty.
        /// </summary>
        private List<CorpoTabellaBase> _corpoTabellaBase;
        /// <summary>
        /// Hidden field definitions, where the CodiceDitta and Importato system fields live. It
        /// stays null until ValorizzaClasseTabellaByCodice or AggiungiCampiDiSistema sets it, and
        /// EsiteCampoSistema treats null as an empty list.
        /// </summary>
        private List<CorpoTabellaBase> _corpoTabellaBaseNonVisibili;
        /// <summary>
        /// Group rights on this table, read with object type "T" and the table code.
        /// ValorizzaDB_ByClsTabellaBase converts them into DB rows for the create, modify and
        /// delete calls.
        /// </summary>
        List<ClsDirittiGruppi> listaDirittiGruppi;

        /// <summary>
        /// Company rights on this table, read for the current ClsFramework.CodiceDitta with object
        /// type "T".
        /// </summary>
        List<ClsDirittiDitta> listaDirittiDitta;

        #endregion Membri

        #region Costruttori

        /// <summary>
        /// Leaves header, field lists and rights null. The caller fills them through the properties
        /// or ValorizzaClasseTabellaByCodice before any validation or DB operation.
        /// </summary>
        public ClsTabellaBase(object senderPerGestore = null)
            : base(senderPerGestore)
        {
        }

        /// <summary>
        /// Loads everything for the given code at once. Unlike ValorizzaClasseTabellaByCodice, it
        /// puts visible and hidden fields together into CorpoTB and leaves CorpoTBNonVisibili null.
        /// It also passes no sender to the base class.
        /// </summary>
        public ClsTabellaBase(int codiceTabella)
        {
            TestataTB = TestaTabellaBase.GetByPk(codiceTabella);
            CorpoTB = GetListaCampiTabellaByCodice(codiceTabella);

            // Rights are read for object type "T". Company rights are also filtered to the current
            // ClsFramework.CodiceDitta.
            DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", codiceTabella);
            DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", codiceTabella);
        }

        #endregion Costruttori

        #region proprietà

        public TestaTabellaBase TestataTB
        {
            get { return _testaTabellaBase; }
            set { _testaTabellaBase = value; }
        }

        /// <summary>
        /// Hands out the backing list itself, so a caller holding it sees in-place edits such as
        /// the position swaps made by Sposta. After OrdinaCorpoByPosizione rebuilds the list, that
        /// older reference is left empty.
        /// </summary>
        public List<CorpoTabellaBase> CorpoTB
        {
            get { return _corpoTabellaBase; }
            set { _corpoTabellaBase = value; }
        }

        public List<CorpoTabellaBase> CorpoTBNonVisibili
        {
            get { return _corpoTabellaBaseNonVisibili; }
            set { _corpoTabellaBaseNonVisibili = value; }
        }

        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get { return listaDirittiGruppi; }
            set { listaDirittiGruppi = value; }
        }

        public List<ClsDirittiDitta> DirittiDitta
        {
            get { return listaDirittiDitta; }
            set { listaDirittiDitta = value; }
        } 
        #endregion proprietà

        /// <summary>
        /// Restituisce la collection delle tabelle di base (Non importa i diritti
        /// </summary>
        /// <param name="strNomeColonna"></param>
        /// <returns></returns>
        public static TestaTabellaBase_Collection GetTestateTabellaBaseOrderBy(string strNomeColonna)
        {
            try
            {
                // Every table is read, with no check on the user's rights. Unlike the read in
                // GetTestateTabellaBaseVisibilityOrderBy, false is passed as the second argument
                // instead of the default.
                Tabelle_Collection tabelle = Tabelle.GetAllCollection_Ord(strNomeColonna, false);
                TestaTabellaBase_Collection listaTestate = new TestaTabellaBase_Collection();
                // converto gli oggetti in testate da passare al BF
                foreach (Tabelle tab in tabelle)
                {
                    // Each DB row becomes a business-layer header, and the order requested through
                    // strNomeColonna is kept.
                    listaTestate.Add(TestaTabellaBase.GetTestataDB(tab));
                }
                return listaTestate;
            }
            catch (Exception Ex)
            {
                // Any failure is logged and yields null, so callers must tell null (an error)
                // apart from an empty collection (no tables).
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTestateTabellaBaseOrderBy");
                return null;
            }
        }

        /// <summary>
        /// Restituisce la collezione delle tabelle base visibili all'utente e dipende dai vari parametri:ORDER BY
        /// </summary>
        /// <param name="strNomeColonna"></param>
        /// <returns></returns>

        public static TestaTabellaBase_Collection GetTestateTabellaBaseVisibilityOrderBy(bool bscrittura, string strNomeColonna)
        {
            try
            {
                // All tables are read in the requested order and converted first. The visibility
                // filter below removes entries but never reorders them.
                Tabelle_Collection tabelle = Tabelle.GetAllCollection_Ord(strNomeColonna);
                TestaTabellaBase_Collection listaTestate = new TestaTabellaBase_Collection();
                TestaTabellaBase_Collection listaTestateOut = new TestaTabellaBase_Collection();
                // converto gli oggetti in testate da passare al BF
                foreach (Tabelle tab in tabelle)
                {
                    listaTestate.Add(TestaTabellaBase.GetTestataDB(tab));
                }

                if (listaTestate == null)
                {
                    ClsException.GestException(enumErrore.NoRecord, enumErrorType.INFORMAZIONE, new string[] { });
                    return listaTestate;
                }
                // With no tables at all, NoRecord is logged as information and the empty
                // collection is returned before any rights lookup.
                if (listaTestate.Count == 0)
                {
                    ClsException.GestException(enumErrore.NoRecord, enumErrorType.INFORMAZIONE, new string[] { });
                    return listaTestate;
                }
                List<int> listaBaseTabelleVisibili = null;
                // Administrators see the tables associated with the current company. Other users
                // see those associated with their login within that company. In both cases
                // bscrittura is passed on unchanged.
                if (ClsFramework.IsAmministratore)
                {

                    listaBaseTabelleVisibili = Tabelle.GetTabelleBaseAssociateADitta(ClsFramework.CodiceDitta, bscrittura);
                    // A null or empty list for the company means nothing is visible.
                    // TabellaBaseNonVisibile is logged and an empty collection is returned, not
                    // the full one.
                    if (listaBaseTabelleVisibili == null)
                    {
                        ClsException.GestException(enumErrore.TabellaBaseNonVisibile, enumErrorType.INFORMAZIONE, new string[] { });
                        return new TestaTabellaBase_Collection();
                    }
                    if (listaBaseTabelleVisibili.Count == 0)
                    {
                        ClsException.GestException(enumErrore.TabellaBaseNonVisibile, enumErrorType.INFORMAZIONE, new string[] { });
                        return new TestaTabellaBase_Collection();
                    }
                }
                else
                {
                    listaBaseTabelleVisibili = Tabelle.GetTabelleBaseAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, bscrittura);
                    // For a non-administrator the same empty outcome is logged as ChiaveVuota
                    // instead, and again an empty collection is returned.
                    if (listaBaseTabelleVisibili == null)
                    {
                        ClsException.GestException(enumErrore.ChiaveVuota, enumErrorType.INFORMAZIONE, new string[] { });
                        return new TestaTabellaBase_Collection();
                    }
                    if (listaBaseTabelleVisibili.Count == 0)
                    {
                        ClsException.GestException(enumErrore.ChiaveVuota, enumErrorType.INFORMAZIONE, new string[] { });
                        return new TestaTabellaBase_Collection();
                    }
                }
                if (listaBaseTabelleVisibili != null)
                {
                    // Keeps only the headers whose Codice appears in the visible list, in the
                    // order of the full read. Example: headers read as codes 3, 1, 7 with visible
                    // codes 7, 3 give 3, 7.
                    foreach (TestaTabellaBase temp in listaTestate)
                    {
                        if (listaBaseTabelleVisibili.Contains((int)temp.Codice))
                        {
                            listaTestateOut.Add(temp);
                        }
                    }
                    return listaTestateOut;
                }
                else
                {
                    ClsException.GestException(enumErrore.NessunaTabellaBaseVisibileAssociataAlGruppo, enumErrorType.INFORMAZIONE, new string[] { });
                    return listaTestate;
                }
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTestateTabellaBaseVisibilityOrderBy");
                return null;
            }
        }
        #region metodi pubblici

        /// <summary>
        /// Builds the equality filters for reading rows of one table: a CodiceDitta filter only
        /// when the table is not general, then always an Importato filter. Example: for a
        /// non-general table, company "X" and "S", the list holds CodiceDitta = X and then
        /// Importato = S. For a table code that is not found, only the Importato filter is
        /// returned.
        /// </summary>
        public List<Utility.ClsFiltroGenerico> GetFiltroCodiceDittaImportato(Object codiceTabella, string strCodiceDitta, string strImportato)
        {
            try
            {
                List<Utility.ClsFiltroGenerico> lstFiltro = new List<Utility.ClsFiltroGenerico>();
                // Here Generale is read from clsTabelle as a boolean. Elsewhere in this class
                // TestataTB.Generale is the string "S" or "N".
                clsTabelle temp = clsTabelle.GetByPKStatic(codiceTabella);
                if (temp != null)
                {
                    if (!temp.Generale)
                    {
                        Utility.ClsFiltroGenerico filtroCodiceDitta = new Utility.ClsFiltroGenerico();
                        filtroCodiceDitta.Operatore = "=";
                        filtroCodiceDitta.Valore = strCodiceDitta;
                        // Both filters are typed with the "A" letter from Utility.Tipo. That is
                        // the same type AggiungiCampiDiSistema gives to the CodiceDitta and
                        // Importato system fields.
                        filtroCodiceDitta.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                        filtroCodiceDitta.NomeFiltro = "CodiceDitta";
                        lstFiltro.Add(filtroCodiceDitta);

                    }
                }
                Utility.ClsFiltroGenerico filtroImportato = new Utility.ClsFiltroGenerico();
                filtroImportato.Valore = strImportato;
                filtroImportato.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                filtroImportato.Operatore = "=";
                filtroImportato.NomeFiltro = "Importato";


                lstFiltro.Add(filtroImportato);

                return lstFiltro;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetFiltroCodiceDittaImportato");
                return null;
            }
        }


        /// <summary>
        /// Thin wrapper over CampiTabella. A return of -1 marks a failure, so a caller can tell it
        /// apart from a real count of zero.
        /// </summary>
        public static int GetNumCampiTabellaVisibili_Not_Autoincrement(int? codiceTabella)
        {
            try
            {
                return CampiTabella.GetNumCampiTabellaVisibili_Not_Autoincrement(codiceTabella);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetNumCampiTabellaVisibili_Not_Autoincrement");
                return -1;
            }
        }

        /// <summary>
        /// Turns field/value pairs into equality filters, one per field. Each is typed by the
        /// field's Tipo letter and compares against the string form of ValorePerAlimenta.
        /// </summary>
        public static List<Utility.ClsFiltroGenerico> ValorizzaFiltriByRecord(List<CorpoTabellaBase> listaChiaveValore, bool bIncludiChiaveDiSistema)
        {
            try
            {
                List<Utility.ClsFiltroGenerico> lstFiltro = new List<Utility.ClsFiltroGenerico>();
                foreach (CorpoTabellaBase recordCampiTB in listaChiaveValore)
                {
                    Utility.ClsFiltroGenerico filtro = new Utility.ClsFiltroGenerico();
                    filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(recordCampiTB.Tipo);
                    filtro.Operatore = "=";
                    filtro.NomeFiltro = recordCampiTB.Nome;
                    // A null ValorePerAlimenta throws here. The catch then returns null for the
                    // whole list rather than skipping that one field.
                    filtro.Valore = recordCampiTB.ValorePerAlimenta.ToString();
                    // CodiceDitta is dropped unless bIncludiChiaveDiSistema is true. The name test
                    // is case-sensitive, so a field named "codiceditta" would still be kept.
                    if (bIncludiChiaveDiSistema || recordCampiTB.Nome != "CodiceDitta")
                    {
                        lstFiltro.Add(filtro);
                    }
                }
                return lstFiltro;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValorizzaFiltriByRecord");
                return null;
            }

        }

        /// <summary>
        /// Looks up the field definition in the DB and attaches the given value to it. There is no
        /// catch: if no field matches, the lookup yields null and the Tipo check below throws to
        /// the caller.
        /// </summary>
        public static CorpoTabellaBase ValorizzaImpostazioniColonna(int codiceTabella, Object valoreColonna, string nomeColonna)
        {
            CorpoTabellaBase colonumnaTemp = new CorpoTabellaBase();
            // For type "D" the value below is converted to DateTime and stored as its short date
            // string in the current culture, dropping any time part. Any other type keeps the
            // object unchanged.
            colonumnaTemp = GetByCodTabellaNomeCampo(codiceTabella, nomeColonna);
            //aggiunto per far funzionare i campi data
            if (colonumnaTemp.Tipo.Equals("D"))
                colonumnaTemp.ValorePerAlimenta = Convert.ToDateTime(valoreColonna).ToShortDateString();
            else
                colonumnaTemp.ValorePerAlimenta = valoreColonna;
            return colonumnaTemp;
        }



        /// <summary>
        /// Reloads this instance from the DB for one table code. It splits the fields into visible
        /// CorpoTB and hidden CorpoTBNonVisibili and reads both rights lists. It returns false for
        /// a null or zero code, or on any exception.
        /// </summary>
        public bool ValorizzaClasseTabellaByCodice(int? iCodiceTabella)
        {
            try
            {
                // The header is reset before the code check. After a rejected call, TestataTB is
                // an empty header rather than the one loaded before, while the field lists and
                // rights keep their old content.
                TestataTB = new TestaTabellaBase(senderPerGestore);
                if (iCodiceTabella == null || iCodiceTabella == 0)
                {

                    ClsException.GestException("Codice tabella nullo. Selezionare una tabella di base esistente.", enumErrorType.INFORMAZIONE, "ValorizzaClasseTabellaByCodice");
                    return false;
                }

                TestataTB = TestaTabellaBase.GetByPk(iCodiceTabella);
                // Visible and hidden fields are kept apart here. Create and modify join them again
                // later in GetListaCampiTabellaByTabellaBase.
                CorpoTB = GetVisibiliByCodice(iCodiceTabella);
                CorpoTBNonVisibili = GetNotVisibiliByCodice(iCodiceTabella);

                //Leggere i diritti e assegnarlo a questa classe
                listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", Convert.ToInt32(iCodiceTabella));
                listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", Convert.ToInt32(iCodiceTabella));
                return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValorizzaClasseTabellaByCodice");
                return false;
            }
        }
        /// <summary>
        /// Swaps the field at iPosizioneCorrente with its neighbour in the sorted list: the one
        /// before it for SpostaSu, otherwise the one after. Positions are exchanged between two
        /// records but the list itself is not reordered; the next call re-sorts it.
        /// </summary>
        public bool Sposta(int iPosizioneCorrente, ClsStrutture.enumDirezioni direzione)
        {
            try
            {
                // The neighbour lookups work by list index, so the list must first be in ascending
                // Posizione order.
                if (OrdinaCorpoByPosizione())
                {
                    if (direzione == ClsStrutture.enumDirezioni.SpostaSu)
                    {
                        // Gets the previous record's position. It gets the current position if the
                        // record is first, or 1 if iPosizioneCorrente is not in the list.
                        int iPosMinoreDiCorrente = GetMaxPosizioneMinoreDiCorrente(iPosizioneCorrente);
                        // A previous position of 0 is refused, and the method returns false
                        // without changing anything.
                        if (iPosMinoreDiCorrente != 0)
                        {
                            // Equal positions mean the record is already first. Nothing changes,
                            // but the call still reports success.
                            if (iPosMinoreDiCorrente != iPosizioneCorrente)
                            {
                                // Example: with positions 1, 2, 3, moving 3 up turns the record at
                                // 2 into 3 and the record at 3 into 2. The else-if stops a record
                                // that was just renumbered from matching the second test in the
                                // same pass.
                                foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                                {
                                    if (recordCorpoTB.Posizione == iPosMinoreDiCorrente)
                                    {
                                        recordCorpoTB.Posizione = iPosizioneCorrente;
                                    }
                                    else if (recordCorpoTB.Posizione == iPosizioneCorrente)
                                    {
                                        recordCorpoTB.Posizione = iPosMinoreDiCorrente;
                                    }
                                }
                            }
                            return true;
                        }
                        else return false;
                    }
                    else
                    {
                        // Gets the next record's position, or the current one when the record is
                        // last. In that last case no record changes and true is still returned.
                        int iPosMaggioreDiCorrente = GetMinPosizioneMaggioreDiCorrente(iPosizioneCorrente);
                        if (iPosMaggioreDiCorrente != iPosizioneCorrente)
                        {
                            foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                            {
                                if (recordCorpoTB.Posizione == iPosizioneCorrente)
                                {
                                    recordCorpoTB.Posizione = iPosMaggioreDiCorrente;
                                }
                                else if (recordCorpoTB.Posizione == iPosMaggioreDiCorrente)
                                {
                                    recordCorpoTB.Posizione = iPosizioneCorrente;
                                }
                            }
                        }
                        return true;
                    }
                }
                else
                {

                    ClsException.GestException("Ordinamento errato.", enumErrorType.ERRORE, "Sposta");
                    return false;
                }
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "Sposta");
                return false;
            }

        }


        /// <summary>
        /// Moves one field to any position and shifts the records in between by one place, so the
        /// positions stay contiguous. It returns false when origin and destination are equal. It
        /// returns true when the destination is 0. Neither case changes anything.
        /// </summary>
        public bool Sposta(int iPosizioneOrigine, int iPosizioneDestinazione, ClsStrutture.enumDirezioni direzione)
        {
            try
            {
                if (OrdinaCorpoByPosizione())
                {
                    //se è destinazione è 0 vuol dire non ci sono righe per cui non si puo spostare nessun attra posizione
                    if (iPosizioneDestinazione != 0)
                    {
                        //confrontano se le due posizioni sono diverse allora le cambia
                        if (iPosizioneOrigine != iPosizioneDestinazione)
                        {
                            //direzione verso l'alto
                            if (direzione == ClsStrutture.enumDirezioni.SpostaSu)
                            {
                                // Upward move: the origin record takes the destination, and every
                                // other record from the destination through the origin gets +1.
                                // Example: with 1..5, moving 4 to 2 gives 4→2, 2→3, 3→4, while 1
                                // and 5 stay. The range test assumes the destination is below the
                                // origin.
                                foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                                {
                                    if (recordCorpoTB.Posizione == iPosizioneOrigine)
                                        recordCorpoTB.Posizione = iPosizioneDestinazione;
                                    else
                                        if (recordCorpoTB.Posizione >= iPosizioneDestinazione && recordCorpoTB.Posizione <= iPosizioneOrigine)
                                        recordCorpoTB.Posizione = recordCorpoTB.Posizione + 1;
                                }
                            }
                            else
                            {
                                // Downward move: the records from the origin through the
                                // destination get -1. Example: with 1..5, moving 2 to 4 gives 2→4,
                                // 3→2, 4→3. This branch assumes the destination is above the
                                // origin.
                                foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                                {
                                    if (recordCorpoTB.Posizione == iPosizioneOrigine)
                                        recordCorpoTB.Posizione = iPosizioneDestinazione;
                                    else
                                        if (recordCorpoTB.Posizione <= iPosizioneDestinazione && recordCorpoTB.Posizione >= iPosizioneOrigine)
                                        recordCorpoTB.Posizione = recordCorpoTB.Posizione - 1;
                                }
                            }
                            return true;
                        }
                        else return false;
                    }
                }
                else
                {

                    ClsException.GestException("Ordinamento errato.", enumErrorType.ERRORE, "Sposta");
                    return false;
                }
                // Reached only with a destination of 0, which counts as success without touching
                // any position.
                return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "Sposta");
                return false;
            }

        }

        /// <summary>
        /// Pulls rows for this table from the external management system through
        /// Tabelle.AggiornaDaGestionale, stopping at the first failed precondition. The return
        /// value is the overall outcome, and sErrore carries the message for the last problem
        /// found.
        /// </summary>
        public bool AllineaGestionale(string ValoreFiltroChiave, bool bTestEsistenza, out string sErrore)
        {
            try
            {
                bool esito = true;
                sErrore = string.Empty;
                string codAzienda = string.Empty;

                // Tables with an autoincrement field cannot be aligned. The loop does not stop at
                // the first match, but every match writes the same message.
                foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                {
                    if (recordCorpoTB.Autoincrementante.Equals("S"))
                    {
                        sErrore = clsErrori.GetErrorDescription(enumErrore.TBB_CampoAutoincrement, new string[] { TestataTB.Descrizione });
                        esito = false;
                    }
                }

                if (esito)
                {
                    //leggo l'azienda di business
                    ClsBusDitte dittaBusiness = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
                    if (dittaBusiness == null)
                    {
                        sErrore = clsErrori.GetErrorDescription(enumErrore.DittaNonPresenteInBusinessIxlanix, new string[] { ClsFramework.CodiceDitta });
                        esito = false;
                    }
                    else
                    {
                        codAzienda = dittaBusiness.AziendaBusiness.ToString();
                    }
                }
                //filtro per i dati da estrarre
                if (esito)
                {
                    Utility.ClsFiltroGenerico filtroCodiceDitta = new Utility.ClsFiltroGenerico();
                    filtroCodiceDitta.Operatore = "=";
                    filtroCodiceDitta.Valore = ClsFramework.CodiceDitta;
                    filtroCodiceDitta.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                    filtroCodiceDitta.NomeFiltro = "CodiceDitta";

                    Utility.ClsFiltroGenerico filtroImportato = new Utility.ClsFiltroGenerico();
                    filtroImportato.Valore = "S";
                    filtroImportato.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                    filtroImportato.Operatore = "=";
                    filtroImportato.NomeFiltro = "Importato";
                    // Importato = "S" always applies. The company filter is added only for
                    // non-general tables, the only ones that AggiungiCampiDiSistema gives a
                    // CodiceDitta field.
                    List<Utility.ClsFiltroGenerico> lstFiltro = new List<Utility.ClsFiltroGenerico>();
                    lstFiltro.Add(filtroImportato);
                    if (TestataTB.Generale == "N")
                    {
                        lstFiltro.Add(filtroCodiceDitta);
                    }
                    // A new model object is filled from the in-memory header instead of reading
                    // the table back from the DB, so header values not yet saved take part in the
                    // alignment.
                    Model.DB.Tabelle tabella = new Model.DB.Tabelle();
                    tabella.Codice = TestataTB.Codice;
                    tabella.CaricamentoAutomaticoDatiInCategorie = TestataTB.CaricamentoAutomaticoDatiInCategorie;
                    tabella.CodiceOggettoBus = TestataTB.CodiceOggettoBus;
                    tabella.Descrizione = TestataTB.Descrizione;
                    tabella.Generale = TestataTB.Generale;
                    tabella.Schedulazione = _testaTabellaBase.Schedulazione;
                    tabella.IdentificativoAssociazioneMultipla = _testaTabellaBase.IdentificativoAssociazioneMultipla;

                    Boolean IsFileLetto = false;
                    Boolean IsArrivoFileVuoto = false;
                    Boolean IsTabellaApi = false;
                    Boolean IsTabellaOperCrono = false;
                    Boolean IsTabellaLegCfgImpCampi = false;
                    string sDettaglioErrore1 = null;
                    string sDettaglioErrore2 = null;

                    // On failure the callee's flags pick the message. They are tested in a fixed
                    // order and each true flag overwrites sErrore, so the last true one wins. If
                    // no flag is set, the message the callee put into sErrore stays.
                    if (!tabella.AggiornaDaGestionale(codAzienda, ClsFramework.CodiceDitta, ValoreFiltroChiave, lstFiltro, bTestEsistenza,
                        out sErrore, out IsFileLetto, out IsArrivoFileVuoto, out IsTabellaApi, out IsTabellaOperCrono, out IsTabellaLegCfgImpCampi, out sDettaglioErrore1, out sDettaglioErrore2))
                    {
                        if (IsFileLetto)
                        {
                            sErrore = clsErrori.GetErrorDescription(enumErrore.FileNonEsistente, new string[] { });
                        }
                        if (IsArrivoFileVuoto)
                        {
                            sErrore = clsErrori.GetErrorDescription(enumErrore.FileDatiErrato, new string[] { });
                        }
                        if (IsTabellaApi)
                        {
                            sErrore = clsErrori.GetErrorDescription(enumErrore.TabellaApiVuota, new string[] { });
                        }
                        if (IsTabellaOperCrono)
                        {
                            sErrore = clsErrori.GetErrorDescription(enumErrore.TabellaProgressiviVuota, new string[] { });
                        }
                        if (IsTabellaLegCfgImpCampi)
                        {
                            sErrore = clsErrori.GetErrorDescription(enumErrore.TabellaLegCfgImpCampiVuota, new string[] { sDettaglioErrore1, sDettaglioErrore2 });
                        }

                        esito = false;
                    }
                    else
                    {
                        esito = true;
                    }
                }
                return esito;
            }
            catch (Exception ex)
            {
                // Exceptions become the StatusSconosciuto message carrying the exception text, so
                // the caller still receives a description in sErrore.
                sErrore = clsErrori.GetErrorDescription(enumErrore.StatusSconosciuto, new[] { ex.ToString() });
                return false;
            }
        }

        // # ######################################## Metodi Private ##/

        private bool OrdinaCorpoByPosizione()
        {
            // Sorts _corpoTabellaBase by Posizione only when ValidaOrdinamentoLista finds it not
            // strictly ascending. It is a selection sort: each pass moves the smallest remaining
            // record from the old list to a new one, and the new list then replaces the field.
            try
            {
                if (!ValidaOrdinamentoLista())
                {
                    List<CorpoTabellaBase> listaCorpoOrdinata = new List<CorpoTabellaBase>();
                    // The count is taken once before the loop because Remove shrinks the list on
                    // every pass. Testing the live count instead would stop after about half the
                    // records.
                    int contatore = _corpoTabellaBase.Count;
                    for (int i = 0; i < contatore; i++)
                    {
                        CorpoTabellaBase minimo = GetMinPosizione();
                        if (minimo != null)
                        {
                            _corpoTabellaBase.Remove(minimo);
                            listaCorpoOrdinata.Add(minimo);
                        }
                    }
                    // The old list object is now empty, so anyone still holding the former CorpoTB
                    // reference no longer sees the fields.
                    _corpoTabellaBase = listaCorpoOrdinata;
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "OrdinaCorpoByPosizione");
                return false;
            }
        }

        private CorpoTabellaBase GetMinPosizione()
        {
            try
            {
                // Returns the first record with the smallest Posizione. On an empty list this is a
                // new, empty CorpoTabellaBase rather than null; null comes only from an exception.
                CorpoTabellaBase tempCorpoTB = new CorpoTabellaBase();
                // int.MaxValue as the starting minimum lets any real position replace it. The
                // strict < keeps the earliest of equal positions, so ties keep their relative
                // order.
                int minimo = int.MaxValue;
                foreach (CorpoTabellaBase recordCorpoTB in _corpoTabellaBase)
                {
                    if (recordCorpoTB.Posizione < minimo)
                    {
                        minimo = Convert.ToInt32(recordCorpoTB.Posizione);
                        tempCorpoTB = recordCorpoTB;
                    }
                }
                return tempCorpoTB;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetMinPosizione");
                return null;
            }

        }



        /// <summary>
        /// Relies on the list being sorted and returns the Posizione of the element after the one
        /// at iPosizioneCorrente. Example: with positions 1, 3, 6, current 3 gives 6, and current 6
        /// (the last) gives 6 itself, which Sposta treats as no move. A position that is not found,
        /// or an exception, gives 1.
        /// </summary>
        private int GetMinPosizioneMaggioreDiCorrente(int iPosizioneCorrente)
        {
            try
            {
                for (int i = 0; i < _corpoTabellaBase.Count(); i++)
                {
                    if (_corpoTabellaBase[i].Posizione == iPosizioneCorrente)
                    {
                        if (i + 1 < _corpoTabellaBase.Count())
                        {
                            return Convert.ToInt32(_corpoTabellaBase[i + 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }
                return 1;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetMinPosizioneMaggioreDiCorrente");
                return 1;
            }

        }
        /// <summary>
        /// Mirror of GetMinPosizioneMaggioreDiCorrente. With positions 1, 3, 6, current 3 gives 1,
        /// and current 1 (the first) gives 1 itself. A missing position or an exception also gives
        /// 1.
        /// </summary>
        private int GetMaxPosizioneMinoreDiCorrente(int iPosizioneCorrente)
        {
            try
            {
                for (int i = 0; i < _corpoTabellaBase.Count(); i++)
                {
                    if (_corpoTabellaBase[i].Posizione == iPosizioneCorrente)
                    {
                        if (i > 0)
                        {
                            return Convert.ToInt32(_corpoTabellaBase[i - 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }
                return 1;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetMaxPosizioneMinoreDiCorrente");
                return 1;
            }


        }

        /// <summary>
        /// valida che nome campo sia univoco all'interno della lista dei campi
        /// </summary>
        /// <param name="nomeCampo"></param>
        /// <returns></returns>
        public bool IsNomeCampoTabellaUnivoco(string nomeCampo)
        {
            // Counts exact, case-sensitive name matches in the visible list. The name tested
            // normally comes from that list, so one match is expected and only two or more fail. A
            // record with a null Nome throws, and the method then returns false.
            int contatore = 0;
            try
            {
                foreach (CorpoTabellaBase record in _corpoTabellaBase)
                {
                    if (record.Nome.Equals(nomeCampo))
                    {
                        contatore++;
                    }
                }
                if (contatore > 1)
                    return false;
                else return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "IsNomeCampoTabellaUnivoco");
                return false;
            }

        }
        /// <summary>
        /// valida che il corpo della tabella abbia una chiave primaria univoca
        /// </summary>
        /// <returns></returns>
        public bool IsChiavePrimariaUnivoca()
        {
            // Counts visible records marked "S" as primary key. Up to two pass, which leaves room
            // for one user key plus CodiceDitta. Example: three key fields give false.
            int contatore = 0;
            try
            {
                foreach (CorpoTabellaBase record in _corpoTabellaBase)
                {
                    if (record.ChiavePrimaria.Equals("S"))
                    {
                        //il condice ditta di norma è chiave primaria
                        contatore++;
                    }
                }
                if (contatore > 2)
                    return false;
                else return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "IsChiavePrimariaUnivoca");
                return false;
            }
        }
        /// <summary>
        /// verifica se i nomi delle tabelle siano univoci
        /// </summary>
        /// <param name="descrizioneTabella"></param>
        /// <returns></returns>
        private bool IsNomeTabellaBaseDuplicato(string descrizioneTabella)
        {
            // Any existing table with the same description counts as a duplicate. On an exception
            // the method returns false, so a failed lookup reports no duplicate.
            try
            {
                Tabelle tabella = Tabelle.GetByDescrizione(descrizioneTabella);
                if (tabella != null) return true;
                return false;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "IsNomeTabellaBaseDuplicato");
                return false;
            }
        }

        /// <summary>
        /// Adds the hidden system fields: a required 15-character CodiceDitta primary key for
        /// non-general tables, and a required 1-character Importato field with default "N" for
        /// every table. Each is added only when a field with exactly that name is not already in
        /// the hidden list, so repeated calls do not duplicate them.
        /// </summary>
        private void AggiungiCampiDiSistema()
        {
            if (_testaTabellaBase.Generale == "N")
            {
                if (!EsiteCampoSistema("CodiceDitta"))
                {
                    CorpoTabellaBase newCampoSys = new CorpoTabellaBase();
                    newCampoSys.Autoincrementante = ClsBoolean.GetString(false);
                    newCampoSys.ChiavePrimaria = ClsBoolean.GetString(true);
                    newCampoSys.CodCampo = null;
                    newCampoSys.CodTabella = null;
                    newCampoSys.Lunghezza = 15;
                    newCampoSys.Metadato = null;
                    newCampoSys.Nome = "CodiceDitta";
                    newCampoSys.Obbligatorio = ClsBoolean.GetString(true);
                    // Position is one past the highest visible position. That maximum comes from
                    // the visible list only, so when both system fields are added they get the
                    // same value; for example, both get 6 when the visible maximum is 5.
                    newCampoSys.Posizione = GetMaxPosizioneInCorpoTB() + 1;
                    newCampoSys.Tipo = "A";
                    newCampoSys.Univoco = ClsBoolean.GetString(false);
                    newCampoSys.ValDefault = " ";
                    newCampoSys.Visibile = ClsBoolean.GetString(false);
                    // The hidden list is created on demand. After this method returns it is not
                    // null, because either Importato was already in it or the list was created to
                    // hold Importato.
                    if (_corpoTabellaBaseNonVisibili == null)
                    {
                        _corpoTabellaBaseNonVisibili = new List<CorpoTabellaBase>();
                    }
                    _corpoTabellaBaseNonVisibili.Add(newCampoSys);
                }
            }
            if (!EsiteCampoSistema("Importato"))
            {
                CorpoTabellaBase newCampoSys = new CorpoTabellaBase();
                newCampoSys.Autoincrementante = ClsBoolean.GetString(false);
                newCampoSys.ChiavePrimaria = ClsBoolean.GetString(false);
                newCampoSys.CodCampo = null;
                newCampoSys.CodTabella = null;
                newCampoSys.Lunghezza = 1;
                newCampoSys.Metadato = null;
                newCampoSys.Nome = "Importato";
                newCampoSys.Obbligatorio = ClsBoolean.GetString(true);
                newCampoSys.Posizione = GetMaxPosizioneInCorpoTB() + 1;
                newCampoSys.Tipo = "A";
                newCampoSys.Univoco = ClsBoolean.GetString(false);
                newCampoSys.ValDefault = "N";
                newCampoSys.Visibile = ClsBoolean.GetString(false);
                if (_corpoTabellaBaseNonVisibili == null)
                {
                    _corpoTabellaBaseNonVisibili = new List<CorpoTabellaBase>();
                }
                _corpoTabellaBaseNonVisibili.Add(newCampoSys);
            }

        }
        /// <summary>
        /// restituisce la massima posizione corrente nel DB
        /// </summary>
        /// <returns></returns>
        public int GetMaxPosizioneDB()
        {
            // Reads the highest position stored in the DB for TestataTB.Codice. This can differ
            // from GetMaxPosizioneInCorpoTB while in-memory edits are unsaved.
            return CampiTabella.GetPosizioneMassima(TestataTB.Codice);
        }
        /// <summary>
        /// restituisce la massima posizione  attuale
        /// </summary>
        /// <returns></returns>
        public int GetMaxPosizioneInCorpoTB()
        {
            // Scans only the visible list and starts from 0, so an empty list gives 0 and the next
            // new field gets position 1.
            int max = 0;
            foreach (CorpoTabellaBase record in _corpoTabellaBase)
            {
                if (record.Posizione > max)
                {
                    max = Convert.ToInt32(record.Posizione);
                }
            }
            return max;
        }
        /// <summary>
        /// verifica se un campo di sistema esiste nel corpo della tabella
        /// </summary>
        /// <param name="nomeCampoSistema"></param>
        /// <returns></returns>
        private bool EsiteCampoSistema(string nomeCampoSistema)
        {
            // Looks only in the hidden list and uses a case-sensitive exact name match. A null
            // list means no system field exists yet.
            if (_corpoTabellaBaseNonVisibili == null)
            {
                return false;
            }
            foreach (CorpoTabellaBase record in _corpoTabellaBaseNonVisibili)
            {
                if (record.Nome.Equals(nomeCampoSistema))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Converts the in-memory table into the four inputs EntityDinamica expects: the header
        /// from GetTestataDB for the given operation, the visible plus hidden field rows, and the
        /// group and company rights. The out values are cleared first, so the exception path also
        /// leaves them null.
        /// </summary>
        private bool ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione operazione, out Model.DB.Tabelle tabella, out List<Model.DB.CampiTabella> lstCampiTabella,
            out List<Model.DB.DirittiGruppi> lstDirittiGruppi, out List<Model.DB.DirittiDitta> lstDirittiDitta)
        {
            try
            {
                tabella = null;
                lstCampiTabella = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;
                // GetTestataDB reports failures by returning null instead of throwing. A duplicate
                // name on insert therefore still lets this method return true with a null tabella,
                // and the same holds for a null field list from GetListaCampiTabellaByTabellaBase.
                tabella = GetTestataDB(operazione);
                lstCampiTabella = GetListaCampiTabellaByTabellaBase();

                //Leggere i diritti e assegnarlo a questa classe
                lstDirittiGruppi = ClsDirittiGruppi.GetListaDirittiGruppiByBF(listaDirittiGruppi);
                lstDirittiDitta = ClsDirittiDitta.GetListaDirittiDittaByBF(listaDirittiDitta);
                return true;
            }
            catch (Exception Ex)
            {
                tabella = null;
                lstCampiTabella = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValorizzaDB_ByClsTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Builds the DB header according to the operation. Inserimento gives a new row,
        /// Eliminazione the stored row, Modifica the stored row with the editable header values
        /// copied over, and any other operation gives null.
        /// </summary>
        private Model.DB.Tabelle GetTestataDB(ClsStrutture.enumOperazione operazione)
        {
            try
            {
                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    // On insert, a description already present in the DB is refused: the error is
                    // logged and null is returned.
                    if (EsisteTabellaBase(_testaTabellaBase.Descrizione))
                    {
                        ClsException.GestException("La tabella " + TestataTB.Descrizione + "esiste già nel db.", enumErrorType.ERRORE, "GetTestataDB");
                        return null;
                    }
                    // A new code comes from Tabelle.GetProgressivo; the in-memory Codice is
                    // ignored on insert.
                    return new Model.DB.Tabelle
                    {

                        Codice = Model.DB.Tabelle.GetProgressivo(),
                        Descrizione = _testaTabellaBase.Descrizione,
                        CaricamentoAutomaticoDatiInCategorie = _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie,
                        CodiceOggettoBus = _testaTabellaBase.CodiceOggettoBus,
                        Generale = _testaTabellaBase.Generale,
                        Schedulazione = _testaTabellaBase.Schedulazione,
                        IdentificativoAssociazioneMultipla = _testaTabellaBase.IdentificativoAssociazioneMultipla
                    };
                }
                else if (operazione == ClsStrutture.enumOperazione.Eliminazione)
                {
                    return Tabelle.GetByPk(_testaTabellaBase.Codice);
                }
                else if (operazione == ClsStrutture.enumOperazione.Modifica)
                {
                    // The stored row keeps its Codice, and only description, flags, business
                    // object code, schedule and association identifier are overwritten. If no row
                    // exists, tabella is null, the next line throws into the catch, and null is
                    // returned.
                    Model.DB.Tabelle tabella = Model.DB.Tabelle.GetByPk(_testaTabellaBase.Codice);
                    tabella.Descrizione = _testaTabellaBase.Descrizione;
                    tabella.CaricamentoAutomaticoDatiInCategorie = _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie;
                    tabella.CodiceOggettoBus = _testaTabellaBase.CodiceOggettoBus;
                    tabella.Generale = _testaTabellaBase.Generale;
                    tabella.Schedulazione = _testaTabellaBase.Schedulazione;
                    tabella.IdentificativoAssociazioneMultipla = _testaTabellaBase.IdentificativoAssociazioneMultipla;
                    return tabella;
                }
                else return null;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTestataDB");
                return null;
            }

        }

        /// <summary>
        /// verifica se tabella base esiste già nel db
        /// </summary>
        /// <returns></returns>
        private bool EsisteTabellaBase(string descrizioneTabella)
        {
            try
            {
                // A null, empty or blank description never counts as existing and is not looked
                // up.
                if (descrizioneTabella == null || descrizioneTabella.Trim().Equals(string.Empty))
                    return false;
                if (Tabelle.GetByDescrizione(descrizioneTabella) == null)
                    return false;
                else return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "EsisteTabellaBase");
                return false;
            }
        }

        public bool IsTabellaEsistente(string nomeTabella)
        {
            try
            {
                return EntityDinamica.IsTabellaEsistente(nomeTabella);
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "IsTabellaEsistente");
                return false;
            }
        }
        /// <summary>
        /// Visible fields come first, then hidden ones. Contains compares freshly built objects
        /// using CampiTabella's own equality, so whether a hidden field equal to a visible one is
        /// skipped depends on that equality. A null CorpoTBNonVisibili throws, and the method then
        /// returns null.
        /// </summary>
        private List<CampiTabella> GetListaCampiTabellaByTabellaBase()
        {
            try
            {
                List<CampiTabella> listaCampiTabella = new List<CampiTabella>();
                foreach (CorpoTabellaBase recordCampiTB in CorpoTB)
                {
                    CampiTabella tempCampoTabella = GetCampiTabellaDB(recordCampiTB);
                    listaCampiTabella.Add(tempCampoTabella);

                }
                foreach (CorpoTabellaBase recordCampiTB in CorpoTBNonVisibili)
                {
                    CampiTabella tempCampoTabella = GetCampiTabellaDB(recordCampiTB);
                    if (!listaCampiTabella.Contains(tempCampoTabella))
                    {
                        listaCampiTabella.Add(tempCampoTabella);
                    }
                }
                return listaCampiTabella;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetListaCampiTabellaByTabellaBase");
                return null;
            }
        }

        /// <summary>
        /// Copies a business field definition into a new DB model row. A null input gives null.
        /// </summary>
        private CampiTabella GetCampiTabellaDB(CorpoTabellaBase campiTabellaBF)
        {
            if (campiTabellaBF == null)
                return null;

            CampiTabella tempCampoTabella = new CampiTabella();
            tempCampoTabella.CodTabella = campiTabellaBF.CodTabella;
            tempCampoTabella.CodCampo = campiTabellaBF.CodCampo;
            tempCampoTabella.Posizione = campiTabellaBF.Posizione;
            tempCampoTabella.Nome = campiTabellaBF.Nome;
            tempCampoTabella.Tipo = campiTabellaBF.Tipo;
            tempCampoTabella.Lunghezza = campiTabellaBF.Lunghezza;
            tempCampoTabella.ChiavePrimaria = campiTabellaBF.ChiavePrimaria;
            tempCampoTabella.CampoOggettoBus = campiTabellaBF.CampoOggettoBus;

            // A default of "*" is replaced by the fixed date literal, formatted as a short date in
            // the current culture. Because its day and month are equal, day-first and month-first
            // cultures parse it alike.
            if (campiTabellaBF.ValDefault == "*")
            {
                tempCampoTabella.ValDefault = System.DateTime.Parse("01/01/1800").ToShortDateString();
            }
            else
            {
                tempCampoTabella.ValDefault = campiTabellaBF.ValDefault;
            }

            tempCampoTabella.Univoco = campiTabellaBF.Univoco;
            tempCampoTabella.Obbligatorio = campiTabellaBF.Obbligatorio;
            tempCampoTabella.Visibile = campiTabellaBF.Visibile;
            tempCampoTabella.Autoincrementante = campiTabellaBF.Autoincrementante;
            tempCampoTabella.Metadato = campiTabellaBF.Metadato;
            return (tempCampoTabella);
        }
        /// <summary>
        /// A field can be deleted only when EntityDinamica lists no categories using it for this
        /// table. elencoCat returns that list so the caller can show it. codiceCampo must be
        /// numeric, since the conversion has no catch around it.
        /// </summary>
        public bool IsCampoCancellabile(string codiceCampo, out string elencoCat)
        {
            elencoCat = EntityDinamica.GetCategorieAssociateAlCampoTabellaBase(Convert.ToInt32(codiceCampo), TestataTB.Codice);
            if (elencoCat == string.Empty) return true;
            else return false;

        }
        #region metodi Pubblici tabella dinamica tabellaBase

        /// <summary>
        /// Creates a new base table. Validation runs before the system fields are added, so a
        /// rejected definition leaves the hidden list unchanged. The conversion then assigns a new
        /// table code from the DB.
        /// </summary>
        public bool CreaTabellaBase()
        {
            if (!ValidaDati(ClsStrutture.enumOperazione.Inserimento))
            {
                return false;
            }
            // After this call the hidden list is not null. It holds Importato, plus CodiceDitta
            // for a non-general table, so the conversion below can iterate it.
            AggiungiCampiDiSistema();

            Model.DB.Tabelle tabella = new Model.DB.Tabelle();
            List<Model.DB.CampiTabella> lstCampiTabella = new List<Model.DB.CampiTabella>();
            List<Model.DB.DirittiDitta> lstDirittiDitta = new List<Model.DB.DirittiDitta>();
            List<Model.DB.DirittiGruppi> lstDirittiGruppi = new List<Model.DB.DirittiGruppi>();

            if (ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.Inserimento, out tabella, out lstCampiTabella, out lstDirittiGruppi, out lstDirittiDitta))
            {
                string sErrore = string.Empty;
                if (!EntityDinamica.CreaNuovaTabellaBase(tabella, lstCampiTabella, lstDirittiGruppi, lstDirittiDitta, out sErrore))
                {
                    // An empty sErrore from the callee is replaced by a generic message, so a
                    // failed create is always logged.
                    if (!sErrore.Equals(string.Empty))
                    {
                        ClsException.GestException(sErrore, enumErrorType.ERRORE, "CreaTabellaBase");
                    }
                    else
                    {
                        ClsException.GestException("Errore in creazione tabella base.", enumErrorType.ERRORE, "CreaTabellaBase");
                    }
                    return false;
                }
            }
            else return false;
            return true;
        }
        /// <summary>
        /// validazioni prima dell'eliminazione di una tabella base
        /// </summary>
        /// <param name="numeroRecordInteressati"></param>
        /// <returns></returns>
        public bool ValidaEliminazione(out int numeroRecordInteressati)
        {
            // Checks whether the loaded table may be deleted and reports how many rows it holds. A
            // missing code, or any category body referencing the table, gives false with a count
            // of 0.
            try
            {
                if (TestataTB.Codice != null)
                {
                    // senderStatico is a static field, so the sender set here is shared by every
                    // user of CorpoCategoria until it is set again.
                    CorpoCategoria.senderStatico = senderPerGestore;
                    // A category body referencing this table blocks deletion with a warning
                    // (ATTENZIONE) rather than an error.
                    if (CorpoCategoria.GetCountByCodiceTabellaBase(TestataTB.Codice) > 0)
                    {
                        ClsException.GestException("Impossibile cancellare la Tabella. Essa ha dei campi che sono referenziati in alcune Categorie", enumErrorType.ATTENZIONE, "ValidaEliminazione");
                        numeroRecordInteressati = 0;
                        return false;
                    }
                }
                else
                {
                    numeroRecordInteressati = 0;
                    return false;
                }

                List<Utility.ClsFiltroGenerico> listaFiltri = new List<Utility.ClsFiltroGenerico>();
                // An empty filter list reads every row GetTabellaBase returns when given the
                // current company code. A null result counts as zero rows.
                DataTable dTableTemp = GetTabellaBase(false, listaFiltri, " AND ");

                if (dTableTemp != null)
                {
                    numeroRecordInteressati = dTableTemp.Rows.Count;
                }
                else
                {
                    numeroRecordInteressati = 0;
                }

                return true;

            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaEliminazione");
                numeroRecordInteressati = 0;
                return false;
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="bForzaEliminazione">Attenzione: Se questa variabile è a true i cancellano le Categorie, elementi
        /// indici dal categorie legati a questa tabella.
        /// </param>
        /// <returns></returns>
        public bool EliminaTabellaBase(bool bForzaEliminazione)
        {
            // Deletes the table through EntityDinamica, forwarding bForzaEliminazione. The DB
            // header is reloaded by code, but the field list comes from CorpoTB and
            // CorpoTBNonVisibili, so both should be loaded, as ValorizzaClasseTabellaByCodice
            // does. With a null hidden list, the field list passed on is null.
            bool esito = true;
            try
            {
                Model.DB.Tabelle tabella = new Model.DB.Tabelle();
                List<Model.DB.CampiTabella> lstCampiTabella = new List<Model.DB.CampiTabella>();
                List<Model.DB.DirittiGruppi> lstDirittiGruppi = new List<Model.DB.DirittiGruppi>();
                List<Model.DB.DirittiDitta> lstDirittiDitta = new List<Model.DB.DirittiDitta>();
                if (ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.Eliminazione, out tabella, out lstCampiTabella, out lstDirittiGruppi, out lstDirittiDitta))
                {
                    string sErrore = string.Empty;
                    // Rights are passed with company rights first and group rights second, the
                    // reverse of the create and modify calls. An empty error text is logged only
                    // when the callee fills it.
                    if (!EntityDinamica.EliminaTabellaBase(bForzaEliminazione, tabella, lstCampiTabella, lstDirittiDitta, lstDirittiGruppi, out sErrore))
                    {
                        if (!sErrore.Equals(string.Empty))
                        {
                            ClsException.GestException(sErrore, enumErrorType.ERRORE, "EliminaTabellaBase");
                        }
                        esito = false;
                    }
                }
                else esito = false;
                return esito;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "EliminaTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Same sequence as CreaTabellaBase, but for Modifica: the stored header row is updated
        /// with the in-memory values, and the full field and rights lists go to EntityDinamica.
        /// </summary>
        public bool ModificaTabellaBase()

        {
            if (!ValidaDati(ClsStrutture.enumOperazione.Modifica))
            {
                return false;
            }

            AggiungiCampiDiSistema();
            Model.DB.Tabelle tabella = new Model.DB.Tabelle();
            List<Model.DB.CampiTabella> lstCampiTabella = new List<Model.DB.CampiTabella>();

            List<Model.DB.DirittiDitta> lstDirittiDitta = new List<Model.DB.DirittiDitta>();
            List<Model.DB.DirittiGruppi> lstDirittiGruppi = new List<Model.DB.DirittiGruppi>();

            if (ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.Modifica, out tabella, out lstCampiTabella, out lstDirittiGruppi, out lstDirittiDitta))
            {
                string sErrore = string.Empty;
                if (!EntityDinamica.ModificaTabellaBase(tabella, lstCampiTabella, lstDirittiGruppi, lstDirittiDitta, out sErrore))
                {
                    if (!sErrore.Equals(string.Empty))
                    {
                        ClsException.GestException(sErrore, enumErrorType.ERRORE, "ModificaTabellaBase");
                    }
                    else
                    {
                        ClsException.GestException("Errore in creazione tabella base.", enumErrorType.ERRORE, "ModificaTabellaBase");
                    }
                    return false;
                }
                return true;
            }

            return false;
        }
        /// <summary>
        /// Inserisce un nuovo Record
        /// Utilizzo da Back Office
        /// </summary>
        /// <param name="lstValori"></param>
        /// <returns></returns>
        public int InsertTabDinamicaTabellaBase(List<ClsValoriCorpoTabellaBase> lstValori, bool bTestEsistenza)
        {
            try
            {
                // Each value is paired with the DB form of its field definition, and one row is
                // inserted into the dynamic table named by TestataTB.Codice. The callee's result
                // is returned as is; -1 marks an exception. bTestEsistenza is forwarded unchanged.
                List<Model.DB.ClsValoriCorpoTabellaBase> lstValoriDB = GetListaValoriCorpoTabBaseDB(lstValori);
                return EntityDinamica.InsertTabDinamicaTabelleBase(Convert.ToInt32(TestataTB.Codice), lstValoriDB, bTestEsistenza);
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "InsertTabDinamicaTabellaBase");
                return -1;
            }
        }

        private Model.DB.ClsValoriCorpoTabellaBase GetValoriCorpoTabBaseDB(ClsValoriCorpoTabellaBase valoreBF)
        {
            // Pairs a value with the DB form of its field. A value without a field definition gets
            // a null RecordCampiTabella.
            return new Model.DB.ClsValoriCorpoTabellaBase
                {
                    Valore = valoreBF.Valore,
                    RecordCampiTabella = GetCampiTabellaDB(valoreBF.CorpoTabellaBase)
                };
        }

        private List<Model.DB.ClsValoriCorpoTabellaBase> GetListaValoriCorpoTabBaseDB(List<ClsValoriCorpoTabellaBase> lstValoreBF)
        {
            List<Model.DB.ClsValoriCorpoTabellaBase> lstValoriCorpoTabBaseDB = new List<Model.DB.ClsValoriCorpoTabellaBase>();
            // Produces one converted value per input value, in the same order. A null input list
            // throws, and the caller's catch handles it.
            foreach (ClsValoriCorpoTabellaBase record in lstValoreBF)
            {
                Model.DB.ClsValoriCorpoTabellaBase tempValore = GetValoriCorpoTabBaseDB(record);
                lstValoriCorpoTabBaseDB.Add(tempValore);
            }
            return lstValoriCorpoTabBaseDB;
        }

        /// <summary>
        /// aggiorna un record
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        public int UpdateTabDinamicaTabellaBase(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            try
            {
                // The rows to change are selected by lstFiltri, for example a list from
                // ValorizzaFiltriByRecord, and TestataTB.Codice names the table.
                List<Model.DB.ClsValoriCorpoTabellaBase> lstValoriDB = GetListaValoriCorpoTabBaseDB(lstValori);
                return EntityDinamica.UpdateTabDinamica(Convert.ToInt32(TestataTB.Codice), lstValoriDB, lstFiltri);
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "UpdateTabDinamicaTabellaBase");
                return -1;
            }
        }

        public int DeleteTabDinamicaTabelleBase(List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            try
            {
                // Deletes the rows matched by lstFiltri in the table named by TestataTB.Codice.
                // The callee's result is returned, and -1 marks an exception.
                return EntityDinamica.DeleteTabDinamicaTabBase(Convert.ToInt32(TestataTB.Codice), lstFiltri);
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "DeleteTabDinamicaTabelleBase");
                return -1;
            }
        }

        /// <summary>
        /// Reads rows of this table together with their association data. A missing or zero table
        /// code logs _EmptyValue and returns null. An error string from EntityDinamica also yields
        /// null, so null means failure, not an empty result.
        /// </summary>
        public DataTable GetTabellaBaseAssociazione(int iTop, List<Utility.ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, int idCategoria, int idDocumento,
                                                    string CampoSelectDistinct, Guid KeyDinanamica, string statoDocumento, bool bCount)
        {
            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsException.GestException(enumErrore._EmptyValue, enumErrorType.INFORMAZIONE, new string[] { });
                    return null;
                }
                DataTable dTable = new DataTable();
                string strErrore = string.Empty;
                Boolean parTipoAssociazioneMultipla = false;
                String parValStrg_ModalitaGestioneProcessoAttivo = "";
                // Multi-association mode is on only when the ModalitaGestioneProcessoAttivo
                // parameter for the current company and login exists and equals "S" after
                // trimming, in any case. Otherwise false is passed on.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ModalitaGestioneProcessoAttivo, ClsFramework.CodiceDitta, ClsFramework.Login, out parValStrg_ModalitaGestioneProcessoAttivo))
                {
                    if (parValStrg_ModalitaGestioneProcessoAttivo.ToUpper().Trim() == "S")
                    {
                        parTipoAssociazioneMultipla = true;
                    }
                }
                dTable = EntityDinamica.GetTabellaBaseMultifileAssociazione(iTop, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, idCategoria, idDocumento, CampoSelectDistinct, KeyDinanamica, statoDocumento, bCount, parTipoAssociazioneMultipla, out strErrore);
                if (strErrore.Equals(string.Empty))
                {
                    return dTable;
                }
                else
                {
                    ClsException.GestException("Errore: " + strErrore, enumErrorType.ERRORE, "GetTabellaBaseAssociazione");
                    return null;
                }
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTabellaBaseAssociazione");
                return null;
            }

        }

        public DataTable GetTabellaBase(bool bIsPaginato, List<Utility.ClsFiltroGenerico> lstFiltro, string strFiltroAndOr = " AND ")
        {
            // Forwards with no row limit. The (int?) cast picks the overload with a nullable top,
            // since a bare null would also match the overload taking string[] ordering fields.
            return GetTabellaBase(bIsPaginato, lstFiltro, strFiltroAndOr, (int?)null);
        }

        public DataTable GetTabellaBase(bool bIsPaginato, List<Utility.ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, int? itop)
        {
            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsException.GestException("Codice Tabella nullo. Selezionare una tabella di base.", enumErrorType.ERRORE, "GetTabellaBase");
                    return null;
                }
                DataTable dTable = new DataTable();
                string strErrore = string.Empty;
                // With a limit, EntityDinamica's overload taking a top value is used; otherwise
                // all matching rows are requested. Both calls pass the current company code.
                if (itop.HasValue)
                {
                    dTable = EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, itop.Value, out strErrore);
                }
                else
                {
                    dTable = EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, out strErrore);
                }
                if (strErrore.Equals(string.Empty))
                {
                    return dTable;
                }
                else
                {
                    ClsException.GestException("Errore: " + strErrore, enumErrorType.ERRORE, "GetTabellaBase");
                    return null;
                }
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTabellaBase");
                return null;
            }
        }

        public DataTable GetTabellaBase(bool bIsPaginato, List<Utility.ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string[] campiOrdinamento)
        {
            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsException.GestException(enumErrore._EmptyValue, enumErrorType.INFORMAZIONE, new string[] { });
                    return null;
                }
                DataTable dTable = new DataTable();
                string strErrore = string.Empty;
                // This overload passes the ordering fields but no company code, and it logs the
                // callee's error text without the "Errore: " prefix.
                dTable = EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, campiOrdinamento, out strErrore);
                if (strErrore.Equals(string.Empty))
                {
                    return dTable;
                }
                else
                {
                    ClsException.GestException(strErrore, enumErrorType.ERRORE, "GetTabellaBase");
                    return null;
                }
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTabellaBase");
                return null;
            }
        }

        public DataTable GetTabellaBase(bool bIsPaginato, int iTop, List<Utility.ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento)
        {
            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsException.GestException(enumErrore._EmptyValue, enumErrorType.INFORMAZIONE, new string[] { });
                    return null;
                }
                DataTable dTable = new DataTable();
                string strErrore = string.Empty;
                // Row limit plus ordering, with the filters always joined by " AND ". Like the
                // previous overload, it passes no company code.
                dTable = EntityDinamica.GetTabellaBase(bIsPaginato, iTop, Convert.ToInt32(TestataTB.Codice), lstFiltro, " AND ", campiOrdinamento, out strErrore);
                if (strErrore.Equals(string.Empty))
                {
                    return dTable;
                }
                else
                {
                    ClsException.GestException("Errore: " + strErrore, enumErrorType.ERRORE, "GetTabellaBase");
                    return null;
                }
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetTabellaBase");
                return null;
            }
        }

        #endregion metodi Pubblici tabella dinamica tabellaBase

        #region metodi di validazione del corpo tabellaBase

        /// <summary>
        /// Checks the visible field list before create or modify. Each row must pass its own
        /// ValidaRigaCorpoTabellaBase and have a unique, allowed name, and on insert it must avoid
        /// the reserved names CodiceDitta and Importato in any case. Key and autoincrement rules
        /// then apply to the whole list. The first failure logs one message and returns false.
        /// </summary>
        private bool ValidaListaCorpoTabellaBase(ClsStrutture.enumOperazione operazione)
        {
            string str = string.Empty;
            string strNomeCampo = string.Empty;
            if (_corpoTabellaBase == null)
            {

                ClsException.GestException("Il corpo tabella base non può essere nullo.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                return false;
            }
            if (_corpoTabellaBase.Count() < 1)
            {
                ClsException.GestException("Nel corpo tabella base deve esistere almeno un record.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                return false;
            }

            foreach (CorpoTabellaBase record in _corpoTabellaBase)
            {
                // Each row gets this instance's sender before it validates itself.
                record.senderPerGestore = senderPerGestore;
                if (!record.ValidaRigaCorpoTabellaBase(out strNomeCampo))
                {
                    return false;
                }
                if (!IsNomeCampoTabellaUnivoco(record.Nome))
                {

                    ClsException.GestException("Il nome campo :" + record.Nome + ", non è univoco all'interno della lista dei campi.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                    return false;
                }
                 if (!record.ValidaNomeCampo())
                {
                    ClsException.GestException("Il nome campo :" + record.Nome + ", contiene caratteri non ammessi.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                    return false;
                }
                // Reserved names are refused only on insert; on modify they pass this check.
                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    if (record.Nome.ToLower().Equals("CodiceDitta".ToLower()))
                    {

                        ClsException.GestException("Nessun Campo può avere come nome CodiceDitta", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                    if (record.Nome.ToLower().Equals("Importato".ToLower()))
                    {

                        ClsException.GestException("Nessun Campo può avere come nome Importato", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                }
                // Each key row repeats the same whole-list count from IsChiavePrimariaUnivoca, so
                // the first key row already decides the result.
                if (record.ChiavePrimaria == "S")
                {
                    if (!IsChiavePrimariaUnivoca())
                    {
                        ClsException.GestException("La chiave primaria deve essere univoca.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                }
            }
            int contatoreChiavi = 0;
            int contatoreAutoinc = 0;
            // Second pass over the list: counts the key fields and checks that each autoincrement
            // field is numeric ("N") and part of the key.
            foreach (CorpoTabellaBase record in _corpoTabellaBase)
            {
                if (record.ChiavePrimaria.Equals("S"))
                {
                    contatoreChiavi++;
                }
                if (record.Autoincrementante.Equals("S"))
                {

                    contatoreAutoinc++;
                    if (!record.Tipo.Equals("N"))
                    {

                        ClsException.GestException("Un campo autoincrement deve essere di tipo intero.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                    if (record.ChiavePrimaria.Equals("N"))
                    {

                        ClsException.GestException("Un campo Autoincrementante deve essere chiave priamria.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                }
            }
            // At least one key field is required in the visible list.
            if (contatoreChiavi == 0)
            {
                ClsException.GestException("Selezionare una chiave primaria.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                return false;
            }

            //aggiunto perche per una generale senza tipo ditta non era previsto l'inserimento in CodiceDitta
            if (TestataTB.Generale.Equals("N"))
            {
                if (contatoreChiavi == 1)
                {
                    if (EsiteCampoSistema("codiceditta"))
                    {
                        ClsException.GestException("Selezionare una chiave primaria.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                        return false;
                    }
                }
            }
            // Up to two key fields pass, the same limit IsChiavePrimariaUnivoca uses; three or
            // more fail. Example: keys A, B and C give this error.
            if (contatoreChiavi > 2)
            {
                //ti ho aggiunto 1 per il campo di sistema
                ClsException.GestException("Può esistere una sola chiave primaria.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                return false;
            }
            // At most one autoincrement field is allowed.
            if (contatoreAutoinc > 1)
            {
                ClsException.GestException("Può essere definito un solo campo Autoincrement associato alla chiave primaria e di tipo Numerico.", enumErrorType.ERRORE, "ValidaListaCorpoTabellaBase");
                return false;
            }
            return true;
        }
        /// <summary>
        /// True when every Posizione is strictly greater than the one before, and an empty or
        /// single-item list counts as sorted. Example: 1, 3, 3 gives false, so duplicate positions
        /// make OrdinaCorpoByPosizione sort on every call.
        /// </summary>
        private bool ValidaOrdinamentoLista()
        {
            try
            {
                for (int i = 0; i < _corpoTabellaBase.Count; i++)
                {
                    int indice = i + 1;
                    if (indice < _corpoTabellaBase.Count)
                    {
                        if (!(_corpoTabellaBase[i].Posizione < _corpoTabellaBase[indice].Posizione))
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaOrdinamentoLista");
                return false;
            }
        }
        #endregion  metodi di validazione del corpo tabellaBase

        /// <summary>
        /// Header checks come before field checks because ValidaListaCorpoTabellaBase reads
        /// TestataTB.Generale. By then the header checks have shown it is not null and is "S" or
        /// "N".
        /// </summary>
        public bool ValidaDati(ClsStrutture.enumOperazione operazione)
        {
            try
            {
                if (!ValidaTestaTabellaBase(operazione))
                {
                    return false;
                }

                if (!ValidaListaCorpoTabellaBase(operazione))
                {
                    return false;
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaDati");
                return false;
            }
        }

        /// <summary>
        /// Header rules: description, automatic category loading, schedule and Generale are
        /// required, and the three flags accept only "S" or "N". On insert the description must be
        /// new, and it may not contain "." or ":". The null and empty checks come first, so the
        /// later Equals calls cannot throw. A description made only of spaces passes.
        /// </summary>
        private bool ValidaTestaTabellaBase(ClsStrutture.enumOperazione operazione)
        {
            if (_testaTabellaBase == null)
            {

                ClsException.GestException("La testata non può essere nulla.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (_testaTabellaBase.Descrizione == null || _testaTabellaBase.Descrizione.Equals(string.Empty))
            {

                ClsException.GestException("Il nome della tabella è un dato obbligatorio.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie == null || _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals(string.Empty))
            {

                ClsException.GestException("Il CaricamentoAutomaticoDatiInCategorie è un dato obbligatorio.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (_testaTabellaBase.Schedulazione == null || _testaTabellaBase.Schedulazione.Equals(string.Empty))
            {

                ClsException.GestException("Il Schedulazione è un dato obbligatorio.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (_testaTabellaBase.Generale == null || _testaTabellaBase.Generale.Equals(string.Empty))
            {

                ClsException.GestException("Il Generale è un dato obbligatorio.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }


            if (!_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals("S") && !_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals("N"))
            {

                ClsException.GestException("Il campo Caricamento Automatico in categorie ammette i valori S/N", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }


            if (!_testaTabellaBase.Generale.Equals("S") && !_testaTabellaBase.Generale.Equals("N"))
            {

                ClsException.GestException("Il campo Generale ammette i valori S/N", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (!_testaTabellaBase.Schedulazione.Equals("S") && !_testaTabellaBase.Schedulazione.Equals("N"))
            {

                ClsException.GestException("Il campo Schedulazione ammette i valori S/N", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            // The duplicate-name check runs only on insert, so a new description given on modify
            // is not compared here with other tables.
            if (operazione == ClsStrutture.enumOperazione.Inserimento)
            {
                if (IsNomeTabellaBaseDuplicato(_testaTabellaBase.Descrizione))
                {
                    ClsException.GestException("Nome tabella base duplicato.", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                    return false;
                }
            }
            if (_testaTabellaBase.Descrizione.Contains("."))
            {

                ClsException.GestException("Il nome Tabella non può contenere il carattere . (punto)", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            if (_testaTabellaBase.Descrizione.Contains(":"))
            {

                ClsException.GestException("Il nome Tabella non può contenere il carattere : (due punti )", enumErrorType.ERRORE, "ValidaTestaTabellaBase");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Validates one column value before a new row is inserted, in this order: autoincrement
        /// progressive, required value, uniqueness, maximum length, type. The first failure stops
        /// the checks. Length is not checked for type "V".
        /// </summary>
        public bool ValidaInserimentoRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (!ValidaAutoIncrement(colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }
                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }
                if (!ValidaUnivoco("I", colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }

                if (colonnaCorrente.ValorePerAlimenta != null)
                {
                    if (colonnaCorrente.Tipo != "V")
                    {
                        // GetLunghezza reads the length from the stored definition. If it fails it
                        // returns -1, so any non-null value then exceeds it and fails here with
                        // the length message.
                        if (colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                        {
                            ClsException.GestException(colonnaCorrente.Nome + "- La lunghezza massima consentita è errata.", enumErrorType.ERRORE, "ValidaInserimentoRigaTabellaBase");
                            return false;
                        }



                    }
                }
                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }
                return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaInserimentoRigaTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Validates one column value before an update, in this order: required value, length,
        /// type, then uniqueness in "M" mode, which accepts a value already held by exactly one
        /// row.
        /// </summary>
        public bool ValidaModificaRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }
                // -1 means the definition could not be read. GetLunghezza has already logged that,
                // so false is returned with no further message.
                if (GetLunghezza(colonnaCorrente, codiceTabellaBase) != -1)
                {
                    if (colonnaCorrente.ValorePerAlimenta != null)
                    {
                        if (colonnaCorrente.ValorePerAlimenta.ToString().Length > GetLunghezza(colonnaCorrente, codiceTabellaBase))
                        {
                            ClsException.GestException(colonnaCorrente.Nome + "- La lunghezza massima consentita è errata.", enumErrorType.ERRORE, "ValidaModificaRigaTabellaBase");
                            return false;
                        }
                    }
                }
                else
                {
                    return false;
                }
                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }
                if (!ValidaUnivoco("M", colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }
                return true;
            }
            catch (Exception Ex)
            {
                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaModificaRigaTabellaBase");
                return false;
            }
        }

        /// <summary>
        /// Only autoincrement columns are checked. The table is loaded by code, and EntityDinamica
        /// must return a non-zero progressive for the column name and table description; 0 fails
        /// without a message of its own.
        /// </summary>
        private bool ValidaAutoIncrement(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            try
            {
                if (colonnaCorrente.Autoincrementante == "S")
                {
                    Tabelle tabellaBase = Tabelle.GetByPk(codiceTabellaBase);
                    if (EntityDinamica.GetProgressivoTabellaBase(colonnaCorrente.Nome, tabellaBase.Descrizione) == 0)
                        return false;
                    return true;
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaAutoIncrement");
                return false;
            }
        }

        /// <summary>
        /// Maximum length from the stored field definition: 0 for type "V", otherwise Lunghezza
        /// converted to Int16. Any failure, such as a missing definition or a length above the
        /// Int16 range, is logged and gives -1.
        /// </summary>
        private int GetLunghezza(CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            try
            {
                CorpoTabellaBase RecordBasedati = CorpoTabellaBase.GetByCodiceNomeCampo(Convert.ToInt32(codiceTabellaBase), colonnaCorrente.Nome);
                if (RecordBasedati.Tipo == "V")
                {
                    return 0;
                }
                else
                    return Convert.ToInt16(RecordBasedati.Lunghezza);
            }
            catch (Exception ex)
            {

                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetLunghezza");
                return -1;
            }
        }

        /// <summary>
        /// For a unique column with a value, looks up rows of this table whose column equals the
        /// value. On insert ("I") any match is an error. On modify ("M") a single row whose column
        /// already holds the value is accepted. Columns that are not unique, and null values, pass
        /// without a query.
        /// </summary>
        private bool ValidaUnivoco(string operazione, CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            try
            {
                if (colonnaCorrente.Univoco == "S")
                {
                    if (colonnaCorrente.ValorePerAlimenta != null)
                    {
                        List<Utility.ClsFiltroGenerico> lstFiltro = new List<Utility.ClsFiltroGenerico>();
                        Utility.ClsFiltroGenerico filtro = new Utility.ClsFiltroGenerico();
                        filtro.NomeFiltro = colonnaCorrente.Nome;
                        filtro.Valore = colonnaCorrente.ValorePerAlimenta.ToString();
                        filtro.Operatore = "=";
                        filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo);
                        lstFiltro.Add(filtro);
                        DataTable dTableTemp = GetTabellaBase(false, lstFiltro, " AND ");
                        if (dTableTemp != null)
                        {
                            if (dTableTemp.Rows.Count > 0)
                            {
                                if (operazione.Equals("M") && dTableTemp.Rows.Count == 1 && dTableTemp.Rows[0][colonnaCorrente.Nome].ToString() == colonnaCorrente.ValorePerAlimenta.ToString())
                                {
                                    //caso in cui cambio qualche altro campo ma il campo associazione rimane invariato
                                    return true;
                                }
                                else
                                    if (operazione.Equals("I"))
                                    {
                                        ClsException.GestException(colonnaCorrente.Nome + " - Il dato inserito deve essere univoco.", enumErrorType.ERRORE, "ValidaUnivoco");
                                        return false;
                                    }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaUnivoco");
                return false;
            }

        }
        /// <summary>
        /// Required columns need a non-null value whose string form is not empty; a single space
        /// counts as a value. Autoincrement columns are exempt even when marked required.
        /// </summary>
        private bool ValidaObbligatorio(CorpoTabellaBase colonnaCorrente)
        {

            if (colonnaCorrente.Obbligatorio == "S")
            {
                if (!(colonnaCorrente.Autoincrementante == "S"))
                {
                    if (colonnaCorrente.ValorePerAlimenta == null || colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                    {

                        ClsException.GestException(colonnaCorrente.Nome + " - E' obbligatorio inserire un valore.", enumErrorType.ERRORE, "ValidaObbligatorio");
                        return false;
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// Null or empty values pass. Anything else must satisfy Utility.Tipo.ValidaDefaultTipo for
        /// the column's type letter, and the error message includes that type's description.
        /// </summary>
        private static bool ValidaTipo(CorpoTabellaBase colonnaCorrente)
        {
            try
            {

                if (colonnaCorrente.ValorePerAlimenta != null)
                {
                    if (!colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                    {
                        if (!Utility.Tipo.ValidaDefaultTipo(colonnaCorrente.Tipo, colonnaCorrente.ValorePerAlimenta.ToString()))
                        {
                            ClsException.GestException(colonnaCorrente.Nome + " - Tipo non valido. - " + Utility.Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo).Descrizione, enumErrorType.ERRORE, "ValidaTipo");
                            return false;
                        }
                        return true;
                    }
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "ValidaTipo");
                return false;
            }
        }

        private static bool IsLunghezzaCorretta(string strValore, short? iLunghezza)
        {
            try
            {
                if (strValore.Length > iLunghezza.Value)
                {

                    ClsException.GestException(enumErrore.ValoreDiLunghezzaErrata, enumErrorType.ERRORE, new string[] { });
                    return false;
                }
                return true;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "IsLunghezzaCorretta");
                return false;
            }
        }

        private static string IsTipoCorretto(string strTipo, string p)
        {
            switch (strTipo.ToUpper())
            {
                case "A":
                    try
                    {
                        p.ToString();
                        return "OK";
                    }
                    catch
                    {
                        return "Il valore non è di tipo stringa.";
                    }

                case "N":
                    try
                    {
                        Convert.ToDecimal(p);
                        return "OK";
                    }
                    catch
                    {
                        return "Il valore non è di tipo numerico.";
                    }

                case "D":
                    try
                    {
                        Convert.ToDateTime(p);
                        return "OK";
                    }
                    catch
                    {
                        return "Il valore non è di tipo data.";
                    }

                default:
                    try
                    {
                        p.ToString();
                        return "OK";
                    }
                    catch
                    {
                        return "Il valore non è di tipo stringa.";
                    }
            }
        }

        /// <summary>
        /// Reads one field definition by table code and field code and converts it. It returns null
        /// when none matches or on error.
        /// </summary>
        public static CorpoTabellaBase GetByCodTabellaCodCampo(object par_CodTabella, object par_CodCampo)
        {
            try
            {
                return GetCampiTabelleGestitiByDB(CampiTabella.GetByCodiceTabellaCodiceCampo(par_CodTabella, par_CodCampo));
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetByCodTabellaCodCampo");
                return null;
            }

        }
        /// <summary>
        /// Reads one field definition by table code and field name. A missing field gives null,
        /// which ValorizzaImpostazioniColonna does not check.
        /// </summary>
        public static CorpoTabellaBase GetByCodTabellaNomeCampo(object par_CodTabella, object par_NomeCampo)
        {
            try
            {
                return GetCampiTabelleGestitiByDB(CampiTabella.GetByCodiceNomeCampo(par_CodTabella, par_NomeCampo));
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetByCodTabellaNomeCampo");
                return null;
            }

        }

        /// <summary>
        /// Converts a DB field row into a business field definition. A stored default that is not
        /// valid for the field's type is replaced by Utility.Tipo's default for that type.
        /// ValorePerAlimenta is not set.
        /// </summary>
        private static CorpoTabellaBase GetCampiTabelleGestitiByDB(CampiTabella t)
        {
            try
            {
                if (t != null)
                {
                    CorpoTabellaBase campoTabella = new CorpoTabellaBase();

                    campoTabella.Autoincrementante = t.Autoincrementante;
                    campoTabella.ChiavePrimaria = t.ChiavePrimaria;
                    campoTabella.CodCampo = t.CodCampo;
                    campoTabella.CodTabella = t.CodTabella;
                    campoTabella.Lunghezza = t.Lunghezza;
                    campoTabella.Metadato = t.Metadato;
                    campoTabella.Nome = t.Nome;
                    campoTabella.Obbligatorio = t.Obbligatorio;
                    campoTabella.Posizione = t.Posizione;
                    campoTabella.Tipo = t.Tipo;
                    campoTabella.Univoco = t.Univoco;
                    if (Utility.Tipo.ValidaDefaultTipo(t.Tipo, t.ValDefault))
                    {
                        campoTabella.ValDefault = t.ValDefault;
                    }
                    else
                    {
                        campoTabella.ValDefault = Utility.Tipo.GetValDefaultByTipo(t.Tipo);
                    }
                    campoTabella.Visibile = t.Visibile;
                    campoTabella.CampoOggettoBus = t.CampoOggettoBus;
                    return campoTabella;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetCampiTabelleGestitiByDB");
                return null;
            }

        }

        public static CorpoTabellaBase_Collection GetCollectionMetadato(object metadato)
        {
            try
            {
                // A null list from CampiTabella gives an empty collection here, whereas the
                // code-based readers below return null in that case.
                CampiTabella_Collection listaCampi = CampiTabella.GetCollectionMetadato(metadato);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                    }
                }
                return listaTabelleCampi;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetCollectionMetadato");
                return null;
            }
        }

        public static CorpoTabellaBase_Collection GetCollection_NotAutoinc(int? codiceTabella)
        {
            try
            {
                // The collection is not checked for null, so a null result throws and the method
                // returns null.
                CampiTabella_Collection collection = CampiTabella.GetCollection_NotAutoinc(codiceTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();

                // converto gli oggetti in tabelle  da passare al BF
                foreach (CampiTabella campoTabella in collection)
                {
                    listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                }

                return listaTabelleCampi;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetCollection_NotAutoinc");
                return null;
            }
        }

        /// <summary>
        /// Returns the table's autoincrement field definition, or null when it has none.
        /// </summary>
        public static CorpoTabellaBase GetCampo_Autoinc(int? codiceTabella)
        {
            try
            {
                CampiTabella campoAutoinc = CampiTabella.GetCampo_Autoinc(codiceTabella);
                CorpoTabellaBase tempTabellaBase = new CorpoTabellaBase();

                // converto i campi della tabella nei campi della tabella da passare al BF
                if (campoAutoinc != null)
                {
                    return GetCampiTabelleGestitiByDB(campoAutoinc);
                }
                return null;
            }

            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetCampo_Autoinc");
                return null;
            }
        }

        /// <summary>
        /// Returns all fields of the table except the system fields. Names are compared after
        /// trimming and upper-casing, so "importato " is excluded too. A null source list gives
        /// null.
        /// </summary>
        public CorpoTabellaBase_Collection GetAllNoSistemaByCodice(object par_CodTabella)
        {
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        if (campoTabella.Nome.ToUpper().Trim() != "CODICEDITTA" && campoTabella.Nome.ToUpper().Trim() != "IMPORTATO")
                        {
                            listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                        }
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetAllNoSistemaByCodice");
                return null;
            }
        }


        public CorpoTabellaBase_Collection GetVisibiliByCodice_NotAutoinc(object par_CodTabella)
        {
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {

                        // Keeps visible fields that are not autoincrement. The autoincrement flag
                        // is compared with "N" after trimming and ignoring case.
                        if (campoTabella.Visibile == ClsBoolean.GetString(true) && campoTabella.Autoincrementante.ToLower().Trim() == "N".ToLower().Trim())
                        {
                            listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                        }
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetVisibiliByCodice_NotAutoinc");
                return null;
            }
        }
        /// <summary>
        /// Keeps fields whose Visibile equals ClsBoolean's true string. Together with
        /// GetNotVisibiliByCodice this splits the table, and a field whose flag matches neither
        /// string appears in neither list.
        /// </summary>
        public CorpoTabellaBase_Collection GetVisibiliByCodice(object par_CodTabella)
        {
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        if (campoTabella.Visibile == ClsBoolean.GetString(true))
                        {
                            listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                        }
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetVisibiliByCodice");
                return null;
            }
        }

        /// <summary>
        /// Counterpart of GetVisibiliByCodice. ValorizzaClasseTabellaByCodice loads the hidden
        /// system fields through it.
        /// </summary>
        public CorpoTabellaBase_Collection GetNotVisibiliByCodice(object par_CodTabella)
        {
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        if (campoTabella.Visibile == ClsBoolean.GetString(false))
                        {
                            listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                        }
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetNotVisibiliByCodice");
                return null;
            }
        }

        /// <summary>
        /// Ritorna la lista di tutti i campi associati alla tabella base indicata in input
        /// </summary>
        /// <param name="par_CodTabella"></param>
        /// <returns></returns>
        public CorpoTabellaBase_Collection GetListaCampiTabellaByCodice(object par_CodTabella)
        {
            // Returns every field, visible or not, converted. The code constructor uses it to fill
            // CorpoTB.
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetListaCampiTabellaByCodice");
                return null;
            }
        }

        public CorpoTabellaBase_Collection GetListaCampiVisibiliTabellaByCodice(object par_CodTabella)
        {
            try
            {
                CampiTabella_Collection listaCampi = CampiTabella.GetByCodice(par_CodTabella);
                CorpoTabellaBase_Collection listaTabelleCampi = new CorpoTabellaBase_Collection();
                if (listaCampi != null)
                {
                    // converto gli oggetti in tabelle  da passare al BF
                    foreach (CampiTabella campoTabella in listaCampi)
                    {
                        // Compares Visibile with the literal "S" rather than with
                        // ClsBoolean.GetString(true), which GetVisibiliByCodice uses.
                        if (campoTabella.Visibile == "S")
                        {
                            listaTabelleCampi.Add(GetCampiTabelleGestitiByDB(campoTabella));
                        }
                    }
                    return listaTabelleCampi;
                }
                return null;
            }
            catch (Exception Ex)
            {

                ClsException.GestException(Ex.ToString(), enumErrorType.ERRORE, "GetListaCampiVisibiliTabellaByCodice");
                return null;
            }
        }

        /// <summary>
        /// Returns the first visible primary key field other than CodiceDitta, in list order, or an
        /// empty string when there is none. CorpoTB must be loaded, since Find on a null list
        /// throws here with no catch.
        /// </summary>
        public string GetNomeCampKeyPrincipale()
        {
            CorpoTabellaBase record = CorpoTB.Find(x => x.ChiavePrimaria == "S" && x.Nome != "CodiceDitta");
            if (record != null)
            {
                return record.Nome;
            }
            return "";
        }

        /// <summary>
        /// Delegates to Tabelle and returns the DataTable as produced there, with no catch around
        /// the call.
        /// </summary>
        public static DataTable ListaTabelleBaseNonLegateACategoria(int par_CodiceCategoria)
        {
            return Tabelle.GetTabelleNonLegateACategoria(par_CodiceCategoria);
        }

        #endregion Metodi
    }
}

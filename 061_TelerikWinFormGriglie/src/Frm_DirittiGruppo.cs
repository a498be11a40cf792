/*
 * Edits Lettura, Scrittura and CopiaFile rights in a Telerik grid that is bound either to a list
 * of ClsDirittiGruppi rows or to a list of ClsDirittiDitta rows. A caller sets the form up through
 * the Set methods before showing it: the provenance, the object type, the object codes and
 * descriptions, the group or ditta code, and the lists. On load the form picks its title, binds
 * the list that matches the provenance, and lets ImpostazioniGriglia shape the columns and menu
 * items. The cell-change handler sets Lettura when Scrittura turns true and clears Scrittura when
 * Lettura turns false. The bulk menu items rebuild a list from the grid and rebind it. Saving
 * reads the grid rows back into fresh lists, which Salva hands to the static save methods of the
 * two rights classes.
 */
using Lanveren.BusinessObject.GestoreFramework;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using static Lanveren.BusinessObject.Utilities.Utility.ClsStrutture;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form whose state is filled by the public Set methods and read by the load, layout and save
    /// paths; provenienzaChiamata and tipoGestito steer almost every branch, so they must be set
    /// before the form loads.
    /// </summary>
    public class Frm_DirittiGruppo : VELTADEX_RadForm
    {
        #region Variabili private

        /// <summary>
        /// Rows bound to the grid for the two group provenances; the Set method may replace it with
        /// a list loaded from storage, and Salva replaces it with rows read back from the grid.
        /// </summary>
        private List<ClsDirittiGruppi> listaDirittiGruppi;
        /// <summary>
        /// Ditta counterpart of listaDirittiGruppi, bound for the Ditte and DitteDaTabellebase
        /// provenances and rebuilt from the grid by Salva.
        /// </summary>
        private List<ClsDirittiDitta> listaDirittiDitta;

        /// <summary>
        /// codice del gruppo
        /// </summary>
        private string codGruppo;

        /// <summary>
        /// codice della ditta
        /// </summary>
        private string codDitta;

        #region Title of Form

        /// <summary>
        /// Localized titles loaded in InitializeDesignComponent; CostruisciTitoloForm picks one of
        /// the twelve by provenance and object type, so each index stands for one pair of those two
        /// values.
        /// </summary>
        private string titoloForm_1;
        private string titoloForm_2;
        private string titoloForm_3;
        private string titoloForm_4;
        private string titoloForm_5;
        private string titoloForm_6;
        private string titoloForm_7;
        private string titoloForm_8;
        private string titoloForm_9;
        private string titoloForm_10;
        private string titoloForm_11;
        private string titoloForm_12;

        #endregion Title of Form


        /// <summary>
        /// tipo di oggetto
        /// </summary>
        private string identificatoreTipologia;

        /// <summary>
        /// Codice tabella base
        /// </summary>
        private int iCodiceTabellaBase;

        /// <summary>
        /// Codice Categoria
        /// </summary>
        private int iCodiceCategoria;

        /// <summary>
        /// Codice fascicolo
        /// </summary>
        private int iCodiceFascicolo;

        /// <summary>
        /// Descriptions stored beside the codes by the SetCodice methods; ImpostazioniGriglia uses
        /// the one matching tipoGestito to fill the title for the two provenances that start from a
        /// single object.
        /// </summary>
        private string DescrTabellaBase;
        private string DescrCategoria;
        private string DescrFascicolo;


        /// <summary>
        /// provenienza della chiamata al form
        /// </summary>
        private enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie provenienzaChiamata;

        /// <summary>
        /// Informazioni per capire a quali oggetti appartengono le persone
        /// </summary>
        private enumOggettiPerDiritti tipoGestito;

        #endregion Variabili private


        #region Metodi

        /// <summary>
        /// Restituisco la collection.
        /// </summary>
        public List<ClsDirittiDitta> GetListaDirittiDitta()
        {
            // Returns the field reference itself, so changes the caller makes to the list also
            // reach the list this form holds.
            return listaDirittiDitta;
        }

        /// <summary>
        /// Restituisco la collection.
        /// </summary>
        public List<ClsDirittiGruppi> GetListaDirittiGruppi()
        {
            // Returns the live field; after Salva has run, it is the list rebuilt from the grid
            // rows.
            return listaDirittiGruppi;
        }

        /// <summary>
        /// Equivalente delle use(). Valorizzo la collection.
        /// </summary>
        /// <param name="list"></param>
        public void SetListaDirittiGruppi(List<ClsDirittiGruppi> list)
        {
            //se non è stata passata la collection, allora la collection la popolo io
            if (list == null || list.Count == 0)
            {

                // The fallback load reads tipoGestito and the codes, so SetTipoGestione and
                // SetCodiceTabellaBase or SetCodiceCategoria must run before this call. For
                // Fascicolo neither branch matches and the field keeps its earlier value, which is
                // null if it was never set.
                if (tipoGestito == enumOggettiPerDiritti.TabelleDiBase)
                {
                    // For example, a base table with code 7 loads GetDirittiGruppiDaOggetto("T",
                    // 7); the letter matches what SetTipoGestione stores in
                    // identificatoreTipologia.
                    listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", iCodiceTabellaBase);
                }
                if (tipoGestito == enumOggettiPerDiritti.Categorie)
                {
                    listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", iCodiceCategoria);
                }

                return;
            }


            // A non-empty list is kept as given, without a copy, so the grid later binds to the
            // caller's own list object.
            listaDirittiGruppi = list;
        }

        /// <summary>
        /// Equivalente delle use(). Valorizzo la collection.
        /// </summary>
        /// <param name="list"></param>
        public void SetListaDirittiDitta(List<ClsDirittiDitta> list)
        {
            //se non è stata passata la collection, allora la collection la popolo io
            if (list == null || list.Count == 0)
            {

                if (tipoGestito == enumOggettiPerDiritti.TabelleDiBase)
                {
                    // The company code comes from ClsFramework.CodiceDitta, not from the codDitta
                    // field set through SetCodiceDitta.
                    listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", iCodiceTabellaBase);
                }
                if (tipoGestito == enumOggettiPerDiritti.Categorie)
                {
                    listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", iCodiceCategoria);
                }

                return;
            }


            // As in the group setter, a null or empty argument triggers the self-load, and any
            // other list is stored by reference.
            listaDirittiDitta = list;
        }

        /// <summary>
        /// Equivalente delle use(). Valorizzo la var per capire da quale form è stato chiamato
        /// </summary>
        /// <param name="provChiamata"></param>
        public enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie SetProvenienza(enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie provChiamata)
        {
            // The stored value decides which list Load binds, which title is chosen and which save
            // method Salva calls; the return value only echoes the argument.
            provenienzaChiamata = provChiamata;
            return provenienzaChiamata;
        }

        public void SetCodiceTabellaBase(int iCodice, string descrTabellaBase)
        {
            // The code picks the object whose rights are loaded, reloaded and saved; the
            // description only feeds the title.
            iCodiceTabellaBase = iCodice;
            DescrTabellaBase = descrTabellaBase;
        }

        public void SetCodiceCategoria(int iCodice, string descrCategoria)
        {
            // Used when tipoGestito is Categorie, both in the list fallbacks and in Salva and
            // ReloadGrid.
            iCodiceCategoria = iCodice;
            DescrCategoria = descrCategoria;
        }

        public void SetCodiceFascicolo(int iCodice, string descrFascicolo)
        {
            // Stored for the Fascicolo type; among the shown methods only ImpostazioniGriglia
            // reads it, through DescrFascicolo.
            iCodiceFascicolo = iCodice;
            DescrFascicolo = descrFascicolo;
        }

        public void SetTipoGestione(enumOggettiPerDiritti tipo)
        {
            // Maps the enum to the one-letter code passed to the rights classes: TabelleDiBase to
            // "T", Categorie to "C", Fascicolo to "F". Any other value leaves
            // identificatoreTipologia as it was, and CostruisciTitoloForm then finds no title.
            tipoGestito = tipo;
            if (tipo == enumOggettiPerDiritti.TabelleDiBase)
                identificatoreTipologia = "T";

            if (tipo == enumOggettiPerDiritti.Categorie)
                identificatoreTipologia = "C";

            if (tipo == enumOggettiPerDiritti.Fascicolo)
                identificatoreTipologia = "F";
        }

        public void SetGruppo(string gruppo)
        {
            // Group code used by the Gruppi provenance, both in the title format and by
            // SetDirittiGruppoDaGruppo and GetDirittiGruppiDaGruppi.
            codGruppo = gruppo;
        }

        public void SetCodiceDitta(string codiceDitta)
        {
            // Ditta code used by the Ditte provenance, for the title format and for
            // SetDirittiDittaDaDitta.
            codDitta = codiceDitta;
        }

        #endregion Metodi


        #region Spagnolismi

        private ClsDirittiGruppi Corrente = new ClsDirittiGruppi();
        /// <summary>
        /// Stores and retrieves the window size under the current login and the key
        /// "FORM_DIRITTI_GRUPPI"; the load handler and the close handler must use the same key.
        /// </summary>
        private ClsRecent rec = new ClsRecent();

        #endregion Spagnolismi


        #region Eventi

        public Frm_DirittiGruppo()
        {
            try
            {
                // The designer setup has to run before InitializeDesignComponent, because that
                // method writes texts onto menu items created here.
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                // A failure is reported with its message only, and construction goes on, so the
                // form may open with some controls missing.
                ClsException.GestException(ex.Message, enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in the finally block, so it returns to normal even when a
            // message lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each GetMsg call looks up a text by its key; the trailing comments give the
                // meaning of each entry.
                this.Text = GetMsg("9849E762-0B93-467A-802F-8547AA6D1613"); //Diritti
                // The twelve titles are only stored here; CostruisciTitoloForm picks the one shown
                // at load time.
                titoloForm_1 = GetMsg("2D6BE5B2-98CF-4D83-AF10-D3199D8A513A"); //Diritti tabella base - Ditta
                titoloForm_2 = GetMsg("836F6173-D2A5-440E-87DD-2A47FB6F9233"); //Diritti tabella base - Gruppo
                titoloForm_3 = GetMsg("EF1E084E-323F-423B-A760-348E3B9A8631");//Diritti categoria - Ditta
                titoloForm_4 = GetMsg("CA70E884-621B-4D16-896A-1F3F249F4DB4"); //Diritti categoria - Gruppo
                titoloForm_5 = GetMsg("F50EBEE4-C93D-43D6-8177-10080C06850F");//Diritti fascicolo - Ditta
                titoloForm_6 = GetMsg("3EA00293-6F29-4506-A1E9-AD3053457CB2"); //Diritti fascicolo - Gruppo
                titoloForm_7 = GetMsg("DE0F601F-350B-4646-8B22-BFF4DCBBCCFC"); //Diritti tabella di base (ditte associate a gruppo)
                titoloForm_8 = GetMsg("A40GARDENIA61-9AEF-4B80-A19C-4F0130CEF7CC");//Diritti categoria (ditte associate a gruppo)
                titoloForm_9 = GetMsg("DD7971F0-F743-464F-9111-AB776BB18A79");//Diritti fascicolo (ditte associate a gruppo)
                titoloForm_10 = GetMsg("3FA52E20-0628-4F67-8727-2F1BF6246A17");//Diritti tabella di base (gruppi associate a ditta)
                titoloForm_11 = GetMsg("268E8358-97A4-41F7-AA05-6FFC9A04B3B7");//Diritti categoria (gruppi associate a ditta)
                titoloForm_12 = GetMsg("1DC926FA-6A4A-4A62-BA0C-6B08DE903674");//Diritti fascicolo (gruppi associate a ditta)



                // The bulk-action menu item captions are replaced with localized texts, overriding
                // the literals set in InitializeComponent.
                btnDeselezionaCopia.Text = GetMsg("B01EE526-BABB-4652-93B4-D44CE24647CD");//Deseleziona copia File
                btnDeselezionaLettura.Text = GetMsg("B4020212-AA25-4185-B196-AEB0FD62E555");//Deseleziona lettura
                btnDeselezionaScrittura.Text = GetMsg("D68C1309-1B8B-47D9-81DA-A9EF6B582447");//Deseleziona scrittura
                btnSelezionaCopia.Text = GetMsg("E2CA755C-43F1-4CF9-9E7C-51861F605908");//Seleziona copia File
                btnSelezionaLettura.Text = GetMsg("EBBA8862-5D8F-4ACE-8E6B-0BDA7F5FA7AE");//Seleziona lettura
                btnSelezionaScrittura.Text = GetMsg("85F7A37F-6BB7-45FF-B2CF-CB590B7E55EA");//Seleziona scrittura
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void Frm_DirittiGruppi_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the current size under the same login and key that Frm_DirittiGruppo_Load
                // reads, so the next opening restores it.
                rec.SetRecent(ClsFramework.Login, "FORM_DIRITTI_GRUPPI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Eventi

        #region Loader

        private void Frm_DirittiGruppo_Load(object sender, EventArgs e)
        {
            try
            {
                // The title must be set before ImpostazioniGriglia runs, because that method uses
                // this.Text as a format string and fills any {0} placeholder with a group code,
                // ditta code or object description.
                this.Text = CostruisciTitoloForm();


                //Carico la griglia
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                    grd.DataSource = listaDirittiGruppi;
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                    grd.DataSource = listaDirittiDitta; ;

                // This second chain covers the two provenances that start from a single object.
                // Between the two chains all four provenances are handled, group provenances bind
                // listaDirittiGruppi and ditta provenances bind listaDirittiDitta.
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase)
                    grd.DataSource = listaDirittiGruppi;
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase)
                    grd.DataSource = listaDirittiDitta; ;



                // Column setup looks columns up by name, so it runs only once binding has produced
                // rows. With an empty list the columns keep their defaults and the title
                // placeholder is never filled.
                if (grd.Rows.Count > 0)
                {
                    //Imposta le colonne in base alla provenienza
                    ImpostazioniGriglia();
                }

                //Recupero ampiezza della finestra, se esiste
                int w, h;
                // GetRecent returns false when no size was stored, and the window keeps its
                // designer size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DIRITTI_GRUPPI", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;

                    // Centered again because the new size would otherwise leave the form
                    // off-center from the position it was given at start.
                    this.CenterToScreen();
                }

                //in navigazione di storico non mi servono (aggiornano anche la grid, è come se cancellassi nuovamente la modifica fatta!)
                if (ClsBackUpNavigazione.bNavigazioneStorico)
                {
                    // In history navigation every button that edits or saves is switched off,
                    // leaving only Chiudi active.
                    btnRipristina.Enabled = false;
                    btnDeselezionaCopia.Enabled = false;
                    btnDeselezionaLettura.Enabled = false;
                    btnDeselezionaScrittura.Enabled = false;
                    btnSalva.Enabled = false;
                    btnSelezionaCopia.Enabled = false;
                    btnSelezionaLettura.Enabled = false;
                    btnSelezionaScrittura.Enabled = false;
                }            
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Costruisce il titolo del form
        /// </summary>
        private string CostruisciTitoloForm()
        {
            // Starts null, so a provenance or object code not covered below yields a null title.
            string Titolo = null;

            // Pairs: Gruppi gives titles 2, 4 and 6; GruppidaTabellebase gives 7, 8 and 9; Ditte
            // gives 1, 3 and 5; DitteDaTabellebase gives 10, 11 and 12, for "T", "C" and "F" in
            // that order. For example, Ditte with "C" returns titoloForm_3.
            if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
            {
                if (identificatoreTipologia == "T")
                    Titolo = titoloForm_2;
                if (identificatoreTipologia == "C")
                    Titolo = titoloForm_4;
                if (identificatoreTipologia == "F")
                    Titolo = titoloForm_6;
            }
            else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase)
            {
                if (identificatoreTipologia == "T")
                    Titolo = titoloForm_7;
                if (identificatoreTipologia == "C")
                    Titolo = titoloForm_8;
                if (identificatoreTipologia == "F")
                    Titolo = titoloForm_9;
            }
            else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
            {
                if (identificatoreTipologia == "T")
                    Titolo = titoloForm_1;
                if (identificatoreTipologia == "C")
                    Titolo = titoloForm_3;
                if (identificatoreTipologia == "F")
                    Titolo = titoloForm_5;
            }
            else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase)
            {
                if (identificatoreTipologia == "T")
                    Titolo = titoloForm_10;
                if (identificatoreTipologia == "C")
                    Titolo = titoloForm_11;
                if (identificatoreTipologia == "F")
                    Titolo = titoloForm_12;
            }

            return Titolo;
        }

        #endregion Loader

        #region Event_rdmRipristina

        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            // Only has an effect while a cell is being edited; see AnnullaModifiche.
            AnnullaModifiche(grd);
        }

        #endregion  Event_rdmRipristina


        #region Event_rblFlaggaDeselezionaFiltroLettura

        private void rdmDeselezionaLettura_Click(object sender, EventArgs e)
        {
            // Clears Lettura on every row that has no Scrittura; rows holding Scrittura keep their
            // Lettura.
            FlagPermessi("Lettura", false);
        }

        #endregion Event_rblFlaggaDeselezionaFiltroLettura


        #region Event_rblFlaggaDeselezionaFiltroScrittura

        private void rdmSelezionaLettura_Click(object sender, EventArgs e)
        {
            // Sets Lettura on every row, leaving Scrittura as it is.
            FlagPermessi("Lettura", true);
        }

        #endregion Event_rblFlaggaDeselezionaFiltroScrittura


        #region Event_rblFlaggaSelezionaFiltroLettura

        private void rdmDeselezionaScrittura_Click(object sender, EventArgs e)
        {
            // Clears Scrittura on every row and leaves Lettura untouched.
            FlagPermessi("Scrittura", false);
        }

        #endregion Event_rblFlaggaSelezionaFiltroLettura


        #region Event_rblFlaggaSelezionaFiltroScrittura

        private void rdmSelezionaScrittura_Click(object sender, EventArgs e)
        {
            // Sets Scrittura on every row and, through FlagPermessi, Lettura as well.
            FlagPermessi("Scrittura", true);
        }

        #endregion Event_rblFlaggaSelezionaFiltroScrittura


        #region Event_rdmSaveQuit

        /// <summary>
        /// Bound to btnSalva, so the Salva button both saves and closes the form.
        /// </summary>
        private void rdmSaveQuit_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Moves the grid to the next row first, so that a pending cell edit is left before
                // Salva reads the rows back.
                SalvaRiga();
                Salva();
                // Salva reports its own errors and does not throw, so the form closes even when
                // the save fails.
                this.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion  Event_rdmSaveQuit


        #region Event_rdmQuit

        private void rdmQuit_Click(object sender, EventArgs e)
        {
            // Closes without saving; FormClosed still stores the window size.
            this.Close();
        }

        #endregion Event_rdmQuit


        #region Event_rdmSaveQuit

        private void rdmSave_Click(object sender, EventArgs e)
        {
            // Only moves to the next row; nothing is written to storage.
            SalvaRiga();
        }

        #endregion Event_rdmSaveQuit


        #region Event_rdmFlagBoxCopia


        private void rdmSelezionaCopia_Click(object sender, EventArgs e)
        {
            // FlagCopia acts only for the group provenances with tipoGestito Categorie, the one
            // case where the CopiaFile column is shown.
            FlagCopia(true);
        }


        private void rdmDeselezionaCopia_Click(object sender, EventArgs e)
        {
            // Same conditions as the select action, with CopiaFile cleared on every row.
            FlagCopia(false);
        }

        #endregion Event_rdmFlagBoxCopia


        #region Metodi Ausiliari

        /// <summary>
        /// change the current row with the next row.
        /// </summary>
        private void SalvaRiga()
        {
            try
            {
                // The row move is done by the shared grid helper; an exception is reported and not
                // rethrown to the caller.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Imposta le impostazioni grafiche della grid
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                // Stays null when tipoGestito is none of the three types; string.Format then
                // inserts an empty value into the title.
                string descrizioneOggetto = null;

                #region imposta la descrizione dell'oggetto

                // Tabella di base
                if (tipoGestito == enumOggettiPerDiritti.TabelleDiBase)
                {
                    // The header of the object column follows the object type; the provenance
                    // branches below decide whether that column is visible.
                    grd.Columns["DescrizioneOggetto"].HeaderText = "Tabella Base";
                    descrizioneOggetto = DescrTabellaBase;
                }
                // Categorie
                else if (tipoGestito == enumOggettiPerDiritti.Categorie)
                {
                    grd.Columns["DescrizioneOggetto"].HeaderText = "Categoria";
                    descrizioneOggetto = DescrCategoria;
                }
                // Fascicolo
                else if (tipoGestito == enumOggettiPerDiritti.Fascicolo)
                {
                    grd.Columns["DescrizioneOggetto"].HeaderText = "Fascicolo";
                    descrizioneOggetto = DescrFascicolo;
                }

                #endregion imposta la descrizione dell'oggetto

                #region imposta le impostazioni grafiche

                //Tabella Ditte/Gruppi
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                {
                    // Gruppi provenance: one group across many objects, so the group code, type
                    // and code columns are hidden and the object description leads the grid.
                    grd.Columns["CodGruppo"].IsVisible = false;
                    grd.Columns["Tipo"].IsVisible = false;
                    grd.Columns["Codice"].IsVisible = false;
                    grd.Columns["CopiaFile"].IsVisible = false;

                    grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    // Moves the object description to the first position, so each row is
                    // identified by its object.
                    grd.Columns.Move(grd.Columns["DescrizioneOggetto"].Index, 0);

                    // A sort descriptor is added on every run, and ReloadGrid runs this method
                    // again after each bulk action.
                    SortDescriptor descriptor = new SortDescriptor();
                    descriptor.PropertyName = "DescrizioneOggetto";
                    descriptor.Direction = ListSortDirection.Ascending;
                    grd.SortDescriptors.Add(descriptor);

                    btnDeselezionaCopia.Visibility = ElementVisibility.Collapsed;
                    btnSelezionaCopia.Visibility = ElementVisibility.Collapsed;

                    // Copy rights exist only for categories. For them the CopiaFile column returns
                    // at position 6 and its two menu items become visible again after being
                    // collapsed above.
                    if (tipoGestito == enumOggettiPerDiritti.Categorie)
                    {
                        grd.Columns["CopiaFile"].IsVisible = true;
                        grd.Columns.Move(grd.Columns["CopiaFile"].Index, 6);
                        grd.Columns["CopiaFile"].HeaderText = "Copia File";

                        btnDeselezionaCopia.Visibility = ElementVisibility.Visible;
                        btnSelezionaCopia.Visibility = ElementVisibility.Visible;
                    }

                    btnRipristina.Visibility = ElementVisibility.Visible;
                    // Inserts the group code into the title loaded by CostruisciTitoloForm. Once
                    // the placeholder has been filled, later runs find no placeholder and the
                    // title stays as it is.
                    this.Text = string.Format(this.Text, codGruppo);
                }
                //Tabella Ditte/Ditte
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                {
                    // Ditte provenance: one ditta across many objects, laid out like the Gruppi
                    // case but with fixed widths and no copy column handling.
                    grd.Columns["Ditta"].IsVisible = false;
                    grd.Columns["Tipo"].IsVisible = false;
                    grd.Columns["Codice"].IsVisible = false;

                    grd.Columns["DescrizioneOggetto"].IsVisible = true;
                    grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    grd.Columns.Move(grd.Columns["DescrizioneOggetto"].Index, 0);

                    // Fixed widths for the two right columns and the description, within a grid
                    // that is set to fill its width.
                    grd.Columns["Lettura"].Width = 100;
                    grd.Columns["Scrittura"].Width = 100;
                    grd.Columns["DescrizioneOggetto"].Width = 150;

                    btnDeselezionaCopia.Visibility = ElementVisibility.Collapsed;
                    btnSelezionaCopia.Visibility = ElementVisibility.Collapsed;

                    btnRipristina.Visibility = ElementVisibility.Visible;
                    // The ditta code set through SetCodiceDitta fills the title placeholder.
                    this.Text = string.Format(this.Text, codDitta);
                }
                //Tabella Gruppi/Gruppi
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase)
                {
                    // GruppidaTabellebase: one object across many groups, so the group code
                    // becomes the visible, read-only row key.
                    grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    grd.Columns["CodGruppo"].IsVisible = true;
                    grd.Columns["CodGruppo"].ReadOnly = true;

                    grd.Columns["Tipo"].IsVisible = false;
                    grd.Columns["Codice"].IsVisible = false;
                    grd.Columns["CopiaFile"].IsVisible = false;

                    grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    // The object is the same on every row, so its description is hidden here and
                    // shown through the title instead.
                    grd.Columns["DescrizioneOggetto"].IsVisible = false;

                    // Only categories expose CopiaFile as editable. For the other types the column
                    // is hidden and read-only and its menu items are collapsed, so FlagCopia's own
                    // Categorie check and this layout agree.
                    if (tipoGestito == enumOggettiPerDiritti.Categorie)
                    {
                        grd.Columns["CopiaFile"].IsVisible = true;
                        grd.Columns["CopiaFile"].ReadOnly = false;
                        grd.Columns["CopiaFile"].HeaderText = "Copia file";

                        btnSelezionaCopia.Visibility = ElementVisibility.Visible;
                        btnDeselezionaCopia.Visibility = ElementVisibility.Visible;
                    }
                    else
                    {
                        grd.Columns["CopiaFile"].IsVisible = false;
                        grd.Columns["CopiaFile"].ReadOnly = true;
                        grd.Columns["CopiaFile"].HeaderText = string.Empty;

                        btnDeselezionaCopia.Visibility = ElementVisibility.Collapsed;
                        btnSelezionaCopia.Visibility = ElementVisibility.Collapsed;
                    }

                    // The description of the single object, chosen above from tipoGestito, fills
                    // the title.
                    this.Text = string.Format(this.Text, descrizioneOggetto);
                }
                //Tabella Gruppi/Ditte
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase)
                {
                    // DitteDaTabellebase: one object across many ditte; the Ditta column stays
                    // visible but locked, so only the rights can change.
                    grd.Columns["Ditta"].ReadOnly = true;
                    grd.Columns["Tipo"].IsVisible = false;
                    grd.Columns["Codice"].IsVisible = false;

                    grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    grd.Columns["DescrizioneOggetto"].IsVisible = false;

                    btnDeselezionaCopia.Visibility = ElementVisibility.Collapsed;
                    btnSelezionaCopia.Visibility = ElementVisibility.Collapsed;

                    btnRipristina.Visibility = ElementVisibility.Visible;
                    // Like the group-per-object case, the object description goes into the title
                    // rather than into a column.
                    this.Text = string.Format(this.Text, descrizioneOggetto);
                }

                #endregion imposta le impostazioni grafiche
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void Salva()
        {
            try
            {
                // Only the ditta save methods fill this through their out parameter; on the group
                // branches it stays empty when a failure is reported.
                string motivazione = string.Empty;

                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase)
                {
                    // The grid, not the stored list, is the source of truth at save time, so bulk
                    // actions, which rebind the grid to new lists, are included.
                    listaDirittiGruppi = GetListaGruppiByGrid(grd);

                    // The rights classes receive this form through a static field before each
                    // save.
                    ClsDirittiGruppi.senderStatico = this;
                    bool retVal = false;
                    // Only base tables and categories are saved per object; with any other type
                    // retVal stays false and the failure branch runs.
                    if (tipoGestito == enumOggettiPerDiritti.TabelleDiBase)
                    {
                        retVal = ClsDirittiGruppi.SetDirittiGruppoDaOggetto(listaDirittiGruppi, identificatoreTipologia, iCodiceTabellaBase);
                    }
                    else if (tipoGestito == enumOggettiPerDiritti.Categorie)
                    {
                        retVal = ClsDirittiGruppi.SetDirittiGruppoDaOggetto(listaDirittiGruppi, identificatoreTipologia, iCodiceCategoria);
                    }

                    // A false return is reported through the shared error handler, and Salva then
                    // returns normally.
                    if (!retVal)
                    {
                        //il metodo mi restituisce un msg
                        ClsException.GestException(motivazione, enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                    }
                }
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase)
                {
                    // Same flow as the group branch, but the ditta save method also returns a
                    // reason through motivazione.
                    listaDirittiDitta = GetListaDitteByGrid(grd);

                    ClsDirittiDitta.senderStatico = this;
                    bool retVal = false;
                    if (tipoGestito == enumOggettiPerDiritti.TabelleDiBase)
                    {
                        // For example, a base table with code 7 saves the list with "T" and 7.
                        retVal = ClsDirittiDitta.SetDirittiDittaDaOggetto(listaDirittiDitta, identificatoreTipologia, iCodiceTabellaBase, out motivazione);
                    }
                    else if (tipoGestito == enumOggettiPerDiritti.Categorie)
                    {
                        retVal = ClsDirittiDitta.SetDirittiDittaDaOggetto(listaDirittiDitta, identificatoreTipologia, iCodiceCategoria, out motivazione);
                    }

                    if (!retVal)
                    {
                        //il metodo mi restituisce un msg
                        ClsException.GestException(motivazione, enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                    }
                }

                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                {
                    // Saves per group: the rows are written for codGruppo and for the object type
                    // letter.
                    listaDirittiGruppi = GetListaGruppiByGrid(grd);

                    ClsDirittiGruppi.senderStatico = this;
                    // Unlike the per-object branches, the save is keyed by group code rather than
                    // by object code.
                    if (!ClsDirittiGruppi.SetDirittiGruppoDaGruppo(listaDirittiGruppi, identificatoreTipologia, codGruppo))
                    {
                        //il metodo mi restituisce un msg
                        ClsException.GestException(motivazione, enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                    }
                }
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                {
                    listaDirittiDitta = GetListaDitteByGrid(grd);

                    ClsDirittiDitta.senderStatico = this;
                    // The ditta code from SetCodiceDitta is the key, and a refusal comes back with
                    // its reason in motivazione.
                    if (!ClsDirittiDitta.SetDirittiDittaDaDitta(listaDirittiDitta, identificatoreTipologia, codDitta, out motivazione))
                    {
                        //il metodo mi restituisce un msg
                        ClsException.GestException(motivazione, enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Metodo che ricarica la griglia passata come parametro. Utile in quando faccio degli update o risettaggi dei valori di tali record
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid)
        {
            try
            {
                //Carico la griglia (rinfresco i dati della grid)
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase)
                {
                    // Categorie uses the category code; any other type, Fascicolo included, falls
                    // back to the base table code. For example, Categorie with category 12 reloads
                    // GetDirittiGruppiDaOggetto("C", 12).
                    int codiceOggetto = tipoGestito == enumOggettiPerDiritti.Categorie ? iCodiceCategoria : iCodiceTabellaBase;
                    grid.DataSource = ClsDirittiGruppi.GetDirittiGruppiDaOggetto(identificatoreTipologia, codiceOggetto);

                }
                //Carico la griglia (rinfresco i dati della grid)
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                {
                    // Reloads every right of codGruppo for the current object type.
                    grid.DataSource = ClsDirittiGruppi.GetDirittiGruppiDaGruppi(identificatoreTipologia, codGruppo);

                }

                // Runs for all provenances. For the two ditta provenances the data source is left
                // unchanged and only the layout is applied again.
                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Metodo che ricarica la griglia passata come parametro. Utile in quando faccio degli update o risettaggi dei valori di tali record
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiGruppi> lstDirittiGruppi)
        {
            // Binds the caller's list directly, then applies the column layout again, since a new
            // data source may regenerate the columns.
            grid.DataSource = lstDirittiGruppi;
            ImpostazioniGriglia();
        }

        /// <summary>
        /// Metodo che ricarica la griglia passata come parametro. Utile in quando faccio degli update o risettaggi dei valori di tali record
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiDitta> lstDirittiDitta)
        {
            // Ditta twin of the overload above, used by FlagPermessi for the ditta provenances.
            grid.DataSource = lstDirittiDitta;
            ImpostazioniGriglia();
        }

        public void FlagPermessi(string permesso, bool bSeleziona)
        {
            try
            {
                // Both group provenances share one list type, so a single loop serves them; the
                // ditta provenances follow below with the same rules.
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase ||
                    provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                {
                    // Works on a fresh list built from the grid rows; the form's list fields are
                    // not updated, but Salva reads the grid again.
                    List<ClsDirittiGruppi> lista = GetListaGruppiByGrid(grd);

                    for (int index = 0; index < lista.Count; index++)
                    {
                        // Selecting Scrittura also sets Lettura, while clearing it leaves Lettura
                        // alone. For example, a row with Lettura false and Scrittura false becomes
                        // true and true on select, and true and false after a later deselect.
                        if (permesso.Equals("Scrittura"))
                        {
                            //deseleziona tutto, seleziona scrittura, flagga pure lettura
                            if (bSeleziona == true)
                            {
                                lista[index].Lettura = bSeleziona;
                            }
                            lista[index].Scrittura = bSeleziona;
                        }

                        // Clearing Lettura skips rows that still hold Scrittura. For example, a
                        // row with Lettura true and Scrittura true stays unchanged, while a row
                        // with Lettura true and Scrittura false becomes false and false.
                        if (permesso.Equals("Lettura"))
                        {
                            //si può togliere la lettura se non si ha pure la scrittura già attribuita
                            if (bSeleziona == false)
                            {
                                //se si ha la scrittura, non faccio nulla
                                if (lista[index].Scrittura == true)
                                {
                                }
                                //se non si ha la scrittura, tolgo pure la lettua all'utente x
                                else
                                {
                                    lista[index].Lettura = bSeleziona;
                                }
                            }
                            else
                                lista[index].Lettura = bSeleziona;
                        }
                    }

                    // Rebinding replaces the grid contents with the modified list and applies the
                    // layout again.
                    ReloadGrid(grd, lista);
                }
                else if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                {
                    // Same read, modify and rebind steps as the group branch, on ditta rows.
                    List<ClsDirittiDitta> lista = GetListaDitteByGrid(grd);

                    for (int index = 0; index < lista.Count; index++)
                    {
                        if (permesso.Equals("Scrittura"))
                        {
                            //deseleziona tutto, seleziona scrittura, flagga pure lettura
                            if (bSeleziona == true)
                            {
                                lista[index].Lettura = bSeleziona;
                            }
                            lista[index].Scrittura = bSeleziona;
                        }

                        if (permesso.Equals("Lettura"))
                        {
                            //si può togliere la lettura se non si ha pure la scrittura già attribuita
                            if (bSeleziona == false)
                            {
                                //se si ha la scrittura, non faccio nulla
                                if (lista[index].Scrittura == true)
                                {
                                }
                                //se non si ha la scrittura, tolgo pure la lettua all'utente x
                                else
                                {
                                    lista[index].Lettura = bSeleziona;
                                }
                            }
                            else
                                lista[index].Lettura = bSeleziona;
                        }
                    }

                    // The ditta list is rebound the same way as the group list.
                    ReloadGrid(grd, lista);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FlagCopia(bool bSeleziona)
        {
            try
            {
                // The ditta provenances are not handled, so the copy actions have no effect for
                // them.
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase ||
                    provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi)
                {
                    //solo per le categorie
                    if (tipoGestito == enumOggettiPerDiritti.Categorie)
                    {
                        // The list is rebuilt from the grid, every CopiaFile value is set to
                        // bSeleziona, and the result is rebound.
                        List<ClsDirittiGruppi> lista = GetListaGruppiByGrid(grd);

                        for (int index = 0; index < lista.Count; index++)
                        {
                            if (bSeleziona == true)
                            {
                                lista[index].CopiaFile = bSeleziona;
                            }
                            lista[index].CopiaFile = bSeleziona;
                        }

                        ReloadGrid(grd, lista);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        private List<ClsDirittiGruppi> GetListaGruppiByGrid(RadGridView grd)
        {
            // Each row becomes a new object, so the result shares no instances with the list the
            // grid was bound to.
            List<ClsDirittiGruppi> myList = new List<ClsDirittiGruppi>();

            try
            {
                foreach (GridViewRowInfo myRow in grd.Rows)
                {
                    ClsDirittiGruppi dirittiGruppi = new ClsDirittiGruppi();

                    // CodGruppo and Tipo must be non-null, and Codice, CopiaFile, Lettura and
                    // Scrittura must hold an int and booleans. Otherwise the cast or ToString
                    // throws and the catch below ends the read.
                    dirittiGruppi.CodGruppo = myRow.Cells["CodGruppo"].Value.ToString();
                    // Only DescrizioneOggetto tolerates null, turning it into an empty string.
                    dirittiGruppi.DescrizioneOggetto = myRow.Cells["DescrizioneOggetto"].Value == null ? string.Empty : myRow.Cells["DescrizioneOggetto"].Value.ToString();
                    dirittiGruppi.Codice = (int)myRow.Cells["Codice"].Value;
                    dirittiGruppi.CopiaFile = (bool)myRow.Cells["CopiaFile"].Value;
                    dirittiGruppi.Lettura = (bool)myRow.Cells["Lettura"].Value;
                    dirittiGruppi.Scrittura = (bool)myRow.Cells["Scrittura"].Value;
                    dirittiGruppi.Tipo = myRow.Cells["Tipo"].Value.ToString();

                    myList.Add(dirittiGruppi);
                }

                return myList;
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                // After the error is reported the method returns null instead of a partial list,
                // so every caller receives either all rows or nothing.
                return null;
            }
        }

        private List<ClsDirittiDitta> GetListaDitteByGrid(RadGridView grd)
        {
            List<ClsDirittiDitta> myList = new List<ClsDirittiDitta>();

            try
            {
                foreach (GridViewRowInfo myRow in grd.Rows)
                {
                    ClsDirittiDitta dirittiDitta = new ClsDirittiDitta();

                    // Ditta and DescrizioneOggetto accept null as empty; Codice, Lettura and
                    // Scrittura need typed values, and Tipo must be non-null.
                    dirittiDitta.Ditta = myRow.Cells["Ditta"].Value == null ? string.Empty : myRow.Cells["Ditta"].Value.ToString();
                    dirittiDitta.Codice = (int)myRow.Cells["Codice"].Value;
                    dirittiDitta.Lettura = (bool)myRow.Cells["Lettura"].Value;
                    dirittiDitta.Scrittura = (bool)myRow.Cells["Scrittura"].Value;
                    dirittiDitta.DescrizioneOggetto = myRow.Cells["DescrizioneOggetto"].Value == null ? string.Empty : myRow.Cells["DescrizioneOggetto"].Value.ToString();
                    dirittiDitta.Tipo = myRow.Cells["Tipo"].Value.ToString();
                    myList.Add(dirittiDitta);
                }

                return myList;
            }

            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
                // As in the group reader, any failure is reported and null is returned.
                return null;
            }
        }

        /// <summary>
        /// metodo che gestisce l'annullamento delle modifiche fatte
        /// </summary>
        /// <param name="grid"></param>
        public void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                //se l'annullamento verrà fatto su una cella in edit mode
                if (grid.IsInEditMode)
                {
                    // The edit is cancelled first, so the value being typed is dropped before the
                    // grid is rebound.
                    grid.CancelEdit();
                    // Rebinding reloads from storage only for the two group provenances; for the
                    // others the current data source stays and only the layout is applied again.
                    ReloadGrid(grid);

                    // Moves the selection one row back after the reload.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Metodi Ausiliari


        #region Event_grd_CellValueChanged

        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            try
            {
                //Se la tabella è quella di diritti gruppi allora
                if ((grd.Columns.Contains("Scrittura") && grd.Columns.Contains("Lettura")))
                {
                    // The sender's runtime type is compared by name to tell a cell-info sender
                    // from a check-box element. Both expose ColumnInfo, but each needs its own
                    // cast.
                    if (sender.GetType().ToString() == "Telerik.WinControls.UI.GridViewCellInfo")
                    {
                        // Setting Lettura here raises this handler again for Lettura with the
                        // value true, which matches neither rule, so the chain stops after one
                        // step.
                        if ((((GridViewCellInfo)sender).ColumnInfo.FieldName == "Scrittura" && Convert.ToBoolean(e.Value) == true))
                        {
                            //Se metto scrittura a SI metto  la lettura a SI
                            e.Row.Cells["Lettura"].Value = true;
                        }

                        // Clearing Scrittura raises the handler again with Scrittura false, which
                        // triggers nothing more. Convert.ToBoolean throws on a value it cannot
                        // read, and the empty catch below discards it.
                        if (((GridViewCellInfo)sender).ColumnInfo.FieldName == "Lettura" && Convert.ToBoolean(e.Value) == false)
                        {
                            //Se metto la lettura a NO metto la scrittura a NO
                            e.Row.Cells["Scrittura"].Value = false;
                        }
                    }

                    else if (sender.GetType().ToString() == "Telerik.WinControls.UI.GridCheckBoxCellElement")
                    {
                        // Same two rules for check-box element senders.
                        if ((((GridCellElement)sender).ColumnInfo.FieldName == "Scrittura" && Convert.ToBoolean(e.Value) == true))
                        {
                            //Se metto scrittura a SI metto  la lettura a SI
                            e.Row.Cells["Lettura"].Value = true;
                        }

                        if (((GridCellElement)sender).ColumnInfo.FieldName == "Lettura" && Convert.ToBoolean(e.Value) == false)
                        {
                            //Se metto la lettura a NO metto la scrittura a NO
                            e.Row.Cells["Scrittura"].Value = false;
                        }
                    }
                }
            }

            catch
            {
            }
        }

        #endregion Event_grd_CellValueChanged


        #region Event_grd_CellClickedAndEditingStopped
        /// <summary>
        /// Gestisce il click su una cella della riga corrente, allineando lettura e scrittura
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            // A click on a cell with no value does nothing.
            try
            {
                //Se cambio una qualsiasi cosa
                if (e.Value == null)
                    return;

                // The condition lists the four provenances handled elsewhere in the form; any
                // other value leaves clicks without effect.
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                {
                    //scrittura
                    if (grd.CurrentRow.Cells["Scrittura"].IsCurrent)
                    {
                        //se il valore è vuoto (non so perché capita, probabilmente quando cliccavo sul pulsante la prima volta mengre non era in edit mode)
                        if (e.Value.ToString() == "")
                            return;

                        //se a NO Scrittura corrente
                        if (Convert.ToBoolean(e.Value) == false)
                        {
                            //se la lettura non è già a SI la metto a SI
                            if (Convert.ToBoolean(grd.CurrentRow.Cells["Lettura"].Value) == false)
                            {
                                // When the clicked Scrittura cell holds false, Lettura is forced
                                // to true.
                                grd.CurrentRow.Cells["Lettura"].Value = true;
                            }
                        }
                        //se a SI Scrittura corrente
                        else
                        {
                            //tolgo la scrittura
                            grd.CurrentRow.Cells["Scrittura"].Value = false;
                        }
                    }

                    //Lettura
                    if (grd.CurrentRow.Cells["Lettura"].IsCurrent)
                    {
                        //se il valore è vuoto (non so perché capita, probabilmente quando cliccavo sul pulsante la prima volta mengre non era in edit mode)
                        if (e.Value.ToString() == "")
                            return;

                        //Se metto la lettura a NO metto la scrittura a NO
                        if (Convert.ToBoolean(e.Value) == false && Convert.ToBoolean(grd.CurrentRow.Cells["Lettura"].Value) == false)
                        {
                            // Scrittura is cleared only when the event value and the Lettura cell
                            // both read false.
                            grd.CurrentRow.Cells["Scrittura"].Value = false;
                        }
                        // Returns after the Lettura case, so no later handling in this method
                        // runs.
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }



        #endregion Event_grd_CellClickedAndEditingStopped

        #region Event_grd_KeyDown
        /// <summary>
        /// Con la barra spaziatrice sulla colonna scrittura inverte la scrittura (mettendo a SI anche la lettura)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                //Se cambio una qualsiasi cosa
                if (provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GruppidaTabellebase ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.DitteDaTabellebase ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppi ||
                provenienzaChiamata == enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Ditte)
                {
                    //scrittura
                    if (e.KeyChar.ToString().Equals(" "))
                    {
                        // Only a space typed while the Scrittura cell is current has an effect;
                        // other keys and cells are ignored.
                        if (grd.CurrentRow.Cells["Scrittura"].IsCurrent)
                        {
                            //se non è flaggato allora flaggalo
                            if (Convert.ToBoolean(grd.CurrentRow.Cells["Scrittura"].Value) == false)
                            {
                                // Space toggles Scrittura, and turning it on also sets Lettura.
                                // For example, a row with Lettura false and Scrittura false
                                // becomes true and true, and a second space gives true and false.
                                grd.CurrentRow.Cells["Scrittura"].Value = true;

                                //con la scrittura metto pure lettura a SI
                                if (Convert.ToBoolean(grd.CurrentRow.Cells["Lettura"].Value) == false)
                                {
                                    grd.CurrentRow.Cells["Lettura"].Value = true;
                                }
                            }
                            else
                            {
                                //altrimenti togli scrittura
                                grd.CurrentRow.Cells["Scrittura"].Value = false;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Event_grd_CellClickedAndEditingStopped

        #region Initialize Component

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Only managed components are released when disposing is true; the base form disposes
            // its own resources afterwards.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_DirittiGruppo));
            this.grd = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnRipristina = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnStrumenti = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnSelezionaLettura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaLettura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem2 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnSelezionaScrittura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaScrittura = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.radMenuSeparatorItem1 = new Telerik.WinControls.UI.RadMenuSeparatorItem();
            this.btnSelezionaCopia = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnDeselezionaCopia = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 50);
            // 
            // grd.MasterTemplate
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowCellContextMenu = false;
            this.grd.MasterTemplate.AllowDeleteRow = false;
            this.grd.MasterTemplate.AllowRowHeaderContextMenu = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disabled;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowFilteringRow = false;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(692, 317);
            this.grd.TabIndex = 0;
            this.grd.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellClick);
            this.grd.CellValueChanged += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellValueChanged);
            this.grd.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.grd_KeyPress);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnRipristina,
            this.btnStrumenti,
            this.btnChiudi});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(692, 50);
            this.radMenuMetadato.TabIndex = 0;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.rdmSaveQuit_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.BorderHighlightColor = System.Drawing.Color.White;
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina riga";
            this.btnRipristina.Text = "Annulla";
            this.btnRipristina.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnRipristina.ToolTipText = "Annulla";
            this.btnRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.BorderHighlightColor = System.Drawing.Color.White;
            this.btnStrumenti.Image = ((System.Drawing.Image)(resources.GetObject("btnStrumenti.Image")));
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSelezionaLettura,
            this.btnDeselezionaLettura,
            this.radMenuSeparatorItem2,
            this.btnSelezionaScrittura,
            this.btnDeselezionaScrittura,
            this.radMenuSeparatorItem1,
            this.btnSelezionaCopia,
            this.btnDeselezionaCopia});
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Tag = "Strumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnStrumenti.ToolTipText = "Strumenti";
            // 
            // btnSelezionaLettura
            // 
            this.btnSelezionaLettura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelezionaLettura.Image = null;
            this.btnSelezionaLettura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelezionaLettura.Name = "btnSelezionaLettura";
            this.btnSelezionaLettura.Tag = "Seleziona lettura";
            this.btnSelezionaLettura.Text = "Seleziona lettura";
            this.btnSelezionaLettura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaLettura.ToolTipText = "Seleziona lettura";
            this.btnSelezionaLettura.Click += new System.EventHandler(this.rdmSelezionaLettura_Click);
            // 
            // btnDeselezionaLettura
            // 
            this.btnDeselezionaLettura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaLettura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeselezionaLettura.Image = null;
            this.btnDeselezionaLettura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDeselezionaLettura.Name = "btnDeselezionaLettura";
            this.btnDeselezionaLettura.Tag = "Deseleziona lettura";
            this.btnDeselezionaLettura.Text = "Deseleziona lettura";
            this.btnDeselezionaLettura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaLettura.ToolTipText = "Deseleziona lettura";
            this.btnDeselezionaLettura.Click += new System.EventHandler(this.rdmDeselezionaLettura_Click);
            // 
            // radMenuSeparatorItem2
            // 
            this.radMenuSeparatorItem2.Name = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.Text = "radMenuSeparatorItem2";
            this.radMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnSelezionaScrittura
            // 
            this.btnSelezionaScrittura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelezionaScrittura.Image = null;
            this.btnSelezionaScrittura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelezionaScrittura.Name = "btnSelezionaScrittura";
            this.btnSelezionaScrittura.Tag = "Seleziona scrittura";
            this.btnSelezionaScrittura.Text = "Seleziona scrittura";
            this.btnSelezionaScrittura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaScrittura.ToolTipText = "Seleziona scrittura";
            this.btnSelezionaScrittura.Click += new System.EventHandler(this.rdmSelezionaScrittura_Click);
            // 
            // btnDeselezionaScrittura
            // 
            this.btnDeselezionaScrittura.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaScrittura.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeselezionaScrittura.Image = null;
            this.btnDeselezionaScrittura.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDeselezionaScrittura.Name = "btnDeselezionaScrittura";
            this.btnDeselezionaScrittura.Tag = "Deseleziona scrittura";
            this.btnDeselezionaScrittura.Text = "Deseleziona scrittura";
            this.btnDeselezionaScrittura.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaScrittura.ToolTipText = "Deseleziona scrittura";
            this.btnDeselezionaScrittura.Click += new System.EventHandler(this.rdmDeselezionaScrittura_Click);
            // 
            // radMenuSeparatorItem1
            // 
            this.radMenuSeparatorItem1.Name = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.Text = "radMenuSeparatorItem1";
            this.radMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnSelezionaCopia
            // 
            this.btnSelezionaCopia.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSelezionaCopia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnSelezionaCopia.Image = null;
            this.btnSelezionaCopia.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSelezionaCopia.Name = "btnSelezionaCopia";
            this.btnSelezionaCopia.Tag = "Seleziona copia";
            this.btnSelezionaCopia.Text = "Seleziona copia";
            this.btnSelezionaCopia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSelezionaCopia.ToolTipText = "Seleziona copia";
            this.btnSelezionaCopia.Click += new System.EventHandler(this.rdmSelezionaCopia_Click);
            // 
            // btnDeselezionaCopia
            // 
            this.btnDeselezionaCopia.BorderHighlightColor = System.Drawing.Color.White;
            this.btnDeselezionaCopia.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnDeselezionaCopia.Image = null;
            this.btnDeselezionaCopia.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnDeselezionaCopia.Name = "btnDeselezionaCopia";
            this.btnDeselezionaCopia.Tag = "Deseleziona copia";
            this.btnDeselezionaCopia.Text = "Deseleziona copia";
            this.btnDeselezionaCopia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnDeselezionaCopia.ToolTipText = "Deseleziona copia";
            this.btnDeselezionaCopia.Click += new System.EventHandler(this.rdmDeselezionaCopia_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Chiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.rdmQuit_Click);
            // 
            // Frm_DirittiGruppo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(692, 367);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenuMetadato);
            this.Name = "Frm_DirittiGruppo";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Diritti tabelle di base";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_DirittiGruppi_FormClosed);
            this.Load += new System.EventHandler(this.Frm_DirittiGruppo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #region DESIGN

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// The Click event is wired to rdmSaveQuit_Click, so this item saves and then closes.
        /// </summary>
        private VELTADEX_RadMenuItem btnSalva;
        private VELTADEX_RadMenuItem btnChiudi;
        /// <summary>
        /// Adding and deleting rows is switched off in InitializeComponent, so the rows are exactly
        /// those of the bound list. The grid's CellClick, CellValueChanged and KeyPress events
        /// drive the rights rules above.
        /// </summary>
        private VELTADEX_RadGridView grd;
        /// <summary>
        /// Bound to rdmRipristina_Click. ImpostazioniGriglia makes it visible for three
        /// provenances, and history navigation disables it.
        /// </summary>
        private VELTADEX_RadMenuItem btnRipristina;
        private VELTADEX_RadMenuItem btnDeselezionaLettura;
        private VELTADEX_RadMenuItem btnSelezionaLettura;
        private VELTADEX_RadMenuItem btnDeselezionaScrittura;
        private VELTADEX_RadMenuItem btnSelezionaScrittura;
        private VELTADEX_RadMenuItem btnSelezionaCopia;
        private VELTADEX_RadMenuItem btnDeselezionaCopia;
        private RadMenu radMenuMetadato;
        /// <summary>
        /// Submenu holding the six bulk select and deselect items, grouped by separators into read,
        /// write and copy.
        /// </summary>
        private VELTADEX_RadMenuItem btnStrumenti;
        private RadMenuSeparatorItem radMenuSeparatorItem2;
        private RadMenuSeparatorItem radMenuSeparatorItem1;

        #endregion

        #endregion

    }
}

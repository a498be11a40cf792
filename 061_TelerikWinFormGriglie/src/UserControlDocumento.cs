#pragma warning disable 1591

namespace TelerikWinFormGriglie
{
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.Drawing;
    using System.Linq;
    using System.Windows.Forms;
    using Telerik.WinControls;
    using Telerik.WinControls.UI;

    public partial class UserControlDocumento : VELTADEX_UserControl
    {
        /// <summary>
        /// Category whose controls are on the pages now; VisualizzaDati compares the incoming id
        /// with it to decide whether to clear both pages, and a value of 0 means nothing has been
        /// loaded yet.
        /// </summary>
        public int IdCategoriaCorrente;

        /// <summary>
        /// Page (viewSistema or viewDocumento) that holds the field being processed, chosen from
        /// CorpoCat.CampoDiSistema just before a Controls lookup. Some branches read it without
        /// setting it, and then rely on the page an earlier lookup left here.
        /// </summary>
        private RadPageViewPage contenitore;

        /// <summary>
        /// Holds the last search value that a drop-down selection or the red-label replay in
        /// VisualizzaDati passed to RicaricaTabellaBase.
        /// </summary>
        private string strGlob = string.Empty;

        /// <summary>
        /// When false, both drop-down SelectedIndexChanged handlers return at once. VisualizzaDati
        /// and RefreshDati clear it while they assign data sources and text in code, so those
        /// assignments do not start base-table queries, and then set it back to true.
        /// </summary>
        private bool bAbilitaChange = true;

        public bool bStatoCorrenteIsEdit;

        /// <summary>
        /// Field list that VisualizzaDati was last given; the event handlers walk it to find
        /// controls, and RicaricaTabellaBase writes looked-up values back into its items.
        /// </summary>
        public List<ValoriCorpoDocumento> ListaDatiUserControl { get; set; }

        /// <summary>
        /// VisualizzaDati assigns it the same list reference as ListaDatiUserControl, so both
        /// properties name one list object and any change made through one shows through the other.
        /// </summary>
        public List<ValoriCorpoDocumento> ListaDatiUserControlOriginale { get; set; }

        /// <summary>
        /// Editability passed to the last VisualizzaDati call; Txt_DoubleClick uses it to decide
        /// whether the string it gets back may be written into the text box.
        /// </summary>
        public bool IsEditabile { get; set; }

        public bool bInserimentoIncategoria { get; set; }

        /// <summary>
        /// Costruttore
        /// </summary>
        public UserControlDocumento()
        {
            // Must run first: InitializeDesignComponent sets the Text of the two pages that
            // InitializeComponent creates.
            this.InitializeComponent();
            this.InitializeDesignComponent();
        }

        /// <summary>
        /// Settaggi che vanno eseguiti in fase di Design
        /// </summary>
        private void InitializeDesignComponent()
        {
            // The wait cursor covers the message lookups, and the finally block puts the default
            // cursor back even when a lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Replaces the fixed captions set in InitializeComponent with texts fetched by key
                // through GetMsg.
                this.viewDocumento.Text = this.GetMsg("3F4FD827-F845-493E-BF37-FBC171FBC54E");
                this.viewSistema.Text = this.GetMsg("55174F9E-7F89-4297-BC9D-9721D8EA8E93");
            }
            catch (Exception ex)
            {
                // On failure the error goes to ClsException.GestException under this method's
                // name, and the pages keep their designer captions.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Restituisce il valore del codice gruppo base
        /// </summary>
        /// <param name="nomeCombo"></param>
        /// <returns></returns>
        private int GetCodGruppoBaseFromCombo(string nomeCombo)
        {
            // Starts at "0", so a name with no group marker yields group 0.
            string strCodGruppo = "0";
            if (nomeCombo.Contains("GR"))
            {
                // Example for "cmb12_3_GR5_TB40": "_GR" starts at index 7, so the code begins at
                // 10; "_TB" starts at 11, giving length 1 and the substring "5". The name must
                // contain "_TB" after "_GR" for the length to be positive.
                int lastIndex = nomeCombo.IndexOf("_GR") + 3;
                int strLenghtCod = nomeCombo.IndexOf("_TB") - lastIndex;
                strCodGruppo = nomeCombo.Substring(lastIndex, strLenghtCod);
            }

            int intCodGruppo = 0;

            // If the text does not parse, TryParse sets the result to 0, so a bad segment also
            // yields group 0.
            int.TryParse(strCodGruppo, out intCodGruppo);
            return intCodGruppo;
        }

        /// <summary>
        /// Restituisce il valore del codice tabella base
        /// </summary>
        /// <param name="nomeCombo"></param>
        /// <returns></returns>
        private int GetCodTabellaBaseFromCombo(string nomeCombo)
        {
            // Takes the table code from the last underscore-separated chunk, so the "_TB" segment
            // must be the final part of the name.
            string strCodTabella = "";
            if (nomeCombo.Contains("TB"))
            {
                string[] strChunck = nomeCombo.Split('_');
                // Example: "cmb12_3_GR5_TB40" splits into cmb12, 3, GR5, TB40; the last chunk
                // minus its first two characters is "40", which parses to table 40.
                strCodTabella = strChunck[strChunck.Count() - 1].Substring(2);
            }

            int intCodTabella = -1;

            // TryParse writes its out value even on failure, so the result is the parsed table
            // code, or 0 when the text is not a whole number.
            int.TryParse(strCodTabella, out intCodTabella);
            return intCodTabella;
        }

        /// <summary>
        /// Evento che scatta quando cambia il valore di una combo, se la combo è di tabella base ne refresha gli altri controlli
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cmbCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Returns early while code is filling the combos, so only user-driven changes reach
            // the base-table reload.
            if (this.bAbilitaChange == false)
            {
                return;
            }

            // Ignores a combo with no selected value, or one that still shows the placeholder text
            // "Selezionare un valore".
            if (((RadDropDownList)sender).SelectedValue != null && !((RadDropDownList)sender).Text.Equals("Selezionare un valore"))
            {
                // The combo name carries its group and table codes, built in VisualizzaDati as
                // name + "_GR" + group + "_TB" + table, and both are parsed back from it here.
                string nomeCombo = ((RadDropDownList)sender).Name;

                string valore_sorgente_di_ricerca = ((RadDropDownList)sender).SelectedValue.ToString();

                int intCodTabella = this.GetCodTabellaBaseFromCombo(nomeCombo);
                this.strGlob = valore_sorgente_di_ricerca;
                int intCodGruppo = this.GetCodGruppoBaseFromCombo(nomeCombo);
                // Reloads every field of the same table and group, using the selected key value as
                // the filter.
                this.RicaricaTabellaBase(intCodTabella, intCodGruppo, valore_sorgente_di_ricerca);
            }
        }

        /// <summary>
        /// Handler of the system "Tipo Protocollo" drop-down. When the protocol type changes, it
        /// resets the "Numero Protocollo" text box to "0" and either clears "Serie Protocollo" or
        /// puts back that field's stored value.
        /// </summary>
        private void cmbProtocollo_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (this.bAbilitaChange == false)
            {
                return;
            }

            if (((RadDropDownList)sender).SelectedValue != null)
            {
                foreach (ValoriCorpoDocumento campi in this.ListaDatiUserControl)
                {
                    if (campi.CorpoCat.Nome == "Numero Protocollo")
                    {
                        string nomecontrolloNumProt = string.Empty;
                        this.GetNomeControllo(campi.CorpoCat, out nomecontrolloNumProt);
                        // Sets contenitore for the number field; the "Serie Protocollo" branch
                        // below reuses whatever page is stored here.
                        this.contenitore = campi.CorpoCat.CampoDiSistema == true ?
                                 this.viewSistema :
                                 this.viewDocumento;

                        if (this.contenitore.Controls[nomecontrolloNumProt] != null)
                        {
                            Control radTxtProt = (RadTextBox)this.contenitore.Controls[nomecontrolloNumProt];
                            radTxtProt.AutoSize = true;
                            // A changed protocol type resets the displayed protocol number to "0".
                            radTxtProt.Text = "0";
                        }

                    }
                    // This branch does not reassign contenitore, so it looks in the page the
                    // previous lookup chose, usually the one set for "Numero Protocollo".
                    if (campi.CorpoCat.Nome == "Serie Protocollo")
                    {
                        string nomecontrolloSerieProt = string.Empty;
                        this.GetNomeControllo(campi.CorpoCat, out nomecontrolloSerieProt);
                        if (this.contenitore.Controls[nomecontrolloSerieProt] != null)
                        {
                            RadTextBox radTxtSerie = (RadTextBox)this.contenitore.Controls[nomecontrolloSerieProt];
                            radTxtSerie.AutoSize = true;
                            // An empty SelectedValue comes from the blank item that VisualizzaDati
                            // adds to the type list; choosing it clears the series, and any other
                            // type restores the field's stored Valore.
                            if (((RadDropDownList)sender).SelectedValue.ToString() == "")
                            {
                                radTxtSerie.Text = "";
                            }
                            else
                            {
                                radTxtSerie.Text = campi.Valore;

                            }
                        }
                    }
                }
           }
        }

        /// <summary>
        /// Ricarica la tabella base
        /// </summary>
        /// <param name="codTabella"></param>
        /// <param name="codGruppo"></param>
        /// <param name="str"></param>
        private void RicaricaTabellaBase(int codTabella, int codGruppo, string str)
        {
            // Works in two passes over ListaDatiUserControl. The first pass finds the key field(s)
            // of the given table and group and queries the base table with key column = str,
            // keeping in dati the result of the last match. The second pass runs only when a query
            // happened: it puts the first row's key column into the combo, then fills each non-key
            // field of the group from the same row and locks it. The empty catch ends the method
            // silently on any error, so fields already updated keep their new values.
            try
            {
                // Stays null when no key field of this table and group exists, and then the second
                // pass is skipped completely.
                DataTable dati = null;
                foreach (ValoriCorpoDocumento campi in this.ListaDatiUserControl)
                {
                    if (campi.CorpoCat.CodTabella == codTabella && campi.CorpoCat.CodGruppo == codGruppo)
                    {
                        string nomecontrollo = string.Empty;
                        this.GetNomeControllo(campi.CorpoCat, out nomecontrollo);
                        // Only a field with a nonzero CodCampo that is flagged ChiavePrimaria acts
                        // as the lookup key of its table.
                        if (campi.CorpoCat.CodCampo != 0 && campi.CorpoCat.ChiavePrimaria == true)
                        {
                            // The base-table column definition gives the column Nome, used both as
                            // the filter column and later as the DataTable column to read.
                            CorpoTabellaBase ctb = CorpoTabellaBase.GetByPK(codTabella, Convert.ToInt32(campi.CorpoCat.CodCampo));
                            ClsTabellaBase tabBase = new ClsTabellaBase(codTabella);
                            tabBase.ValorizzaClasseTabellaByCodice(codTabella);
                            List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();

                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = ctb.Nome;
                            filtro.Operatore = "=";
                            // The filter type comes from the column's type letter through
                            // Tipo.GetTipoGenericByLettera.
                            filtro.Tipo = Tipo.GetTipoGenericByLettera(ctb.Tipo);
                            filtro.Valore = str;
                            ListaFiltri.Add(filtro);
                            dati = tabBase.GetTabellaBase(false, ListaFiltri, " AND ");
                        }
                    }
                }

                // Without a query result there is nothing to copy, so the controls and values stay
                // as they are.
                if (dati != null)
                {
                    foreach (ValoriCorpoDocumento campi in this.ListaDatiUserControl)
                    {
                        if (campi.CorpoCat.CodTabella == codTabella && campi.CorpoCat.CodGruppo == codGruppo)
                        {
                            string nomecontrollo = string.Empty;
                            this.GetNomeControllo(campi.CorpoCat, out nomecontrollo);
                            if (campi.CorpoCat.CodCampo != 0 && campi.CorpoCat.ChiavePrimaria == true)
                            {
                                CorpoTabellaBase ctb = CorpoTabellaBase.GetByPK(codTabella, Convert.ToInt32(campi.CorpoCat.CodCampo));
                                ClsTabellaBase tabBase = new ClsTabellaBase(codTabella);
                                tabBase.ValorizzaClasseTabellaByCodice(codTabella);
                                List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();

                                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                filtro.NomeFiltro = ctb.Nome;
                                filtro.Operatore = "=";
                                filtro.Tipo = Tipo.GetTipoGenericByLettera(ctb.Tipo);
                                filtro.Valore = str;
                                ListaFiltri.Add(filtro);
                                dati = tabBase.GetTabellaBase(false, ListaFiltri, " AND ");
                                // Adds the same "_GR{group}_TB{table}" suffix that VisualizzaDati
                                // gave the key combo, so the lookup finds it.
                                nomecontrollo = nomecontrollo + "_GR" + campi.CorpoCat.CodGruppo.ToString() + "_TB" + campi.CorpoCat.CodTabella.ToString();
                                this.contenitore = campi.CorpoCat.CampoDiSistema == true ?
                                    this.viewSistema :
                                    this.viewDocumento;
                                // The key combo is written only when the query returned at least
                                // one row; with no rows the combo text stays unchanged.
                                if (this.contenitore.Controls[nomecontrollo] != null && dati != null && dati.Rows.Count > 0)
                                {
                                    this.contenitore.Controls[nomecontrollo].Text = dati.Rows[0][ctb.Nome].ToString();
                                    campi.Valore = dati.Rows[0][ctb.Nome].ToString();
                                }
                                // Whatever the row held, the key field's Valore ends up equal to
                                // the search value str.
                                campi.Valore = str;
                            }
                            // Non-key fields of the same table and group are filled from the first
                            // row of the result set.
                            if (campi.CorpoCat.CodCampo != 0 && campi.CorpoCat.ChiavePrimaria == false)
                            {
                                // Collects all non-key siblings of this group, so each non-key
                                // field in the outer loop refills the whole group from the same
                                // row, giving the same values each time.
                                List<ValoriCorpoDocumento> ListaCampiTabBase = this.ListaDatiUserControl.FindAll(c => c.CorpoCat.CodTabella == codTabella && c.CorpoCat.CodGruppo == campi.CorpoCat.CodGruppo && c.CorpoCat.ChiavePrimaria == false);
                                if (ListaCampiTabBase != null && ListaCampiTabBase.Count > 0)
                                {
                                    foreach (ValoriCorpoDocumento campiTabBase in ListaCampiTabBase)
                                    {
                                        string nomecontrolloLocal = string.Empty;
                                        this.GetNomeControllo(campiTabBase.CorpoCat, out nomecontrolloLocal);
                                        // The page is chosen from the outer field campi, not from
                                        // the sibling, so siblings are looked up on the outer
                                        // field's page.
                                        this.contenitore = campi.CorpoCat.CampoDiSistema == true ?
                                               this.viewSistema :
                                               this.viewDocumento;
                                        // Loads the sibling's column definition; its Nome is the
                                        // DataTable column read from row 0.
                                        CorpoTabellaBase corpoCatTB = CorpoTabellaBase.GetByPK(codTabella, Convert.ToInt32(campiTabBase.CorpoCat.CodCampo));
                                        if (this.contenitore.Controls[nomecontrolloLocal] != null)
                                        {
                                            // If the query returned no rows, Rows[0] throws, the
                                            // empty catch ends the method, and the remaining
                                            // siblings keep their old text.
                                            this.contenitore.Controls[nomecontrolloLocal].Text = dati.Rows[0][corpoCatTB.Nome].ToString();
                                            // Copies the displayed text back into the list entry
                                            // with the same table, column, group and non-key flag,
                                            // so GetDatiAggiornati and later reloads see it.
                                            this.ListaDatiUserControl.Find(c => c.CorpoCat.CodTabella == codTabella && c.CorpoCat.CodCampo == corpoCatTB.CodCampo && c.CorpoCat.ChiavePrimaria == false && c.CorpoCat.CodGruppo == campiTabBase.CorpoCat.CodGruppo).Valore
                                                = this.contenitore.Controls[nomecontrolloLocal].Text;

                                            // The type name is compared without regard to case;
                                            // only a control whose exact type is RadTextBox
                                            // becomes read-only, and any other control type is
                                            // disabled.
                                            if (this.contenitore.Controls[nomecontrolloLocal].GetType().Name.ToString().ToLower() == "RadTextBox".ToLower())
                                            {
                                                RadTextBox txt = (RadTextBox)this.contenitore.Controls[nomecontrolloLocal];
                                                txt.AutoSize = true;
                                                txt.ReadOnly = true;
                                            }
                                            else
                                            {
                                                this.contenitore.Controls[nomecontrolloLocal].Enabled = false;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
            }
        }
        /// <summary>
        /// Evento che scatta al click del button per la ricerca su tabella base
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_Click(object sender, EventArgs e)
        {
            // Button names come from GetNome as "btn{CodCategoria}_{NumCampo}"; for "btn12_3" the
            // first chunk minus "btn" gives category 12 and the last chunk gives field 3. The
            // method opens a modal search over that field's base table and, if the user picks a
            // key, reloads the table's fields on whichever page holds the combo named in the
            // button's Tag. The empty catch ignores every error, including a name that does not
            // parse.
            try
            {
                string[] strChunck = ((RadButton)sender).Name.Split('_');
                int NumCampoCat = Convert.ToInt32(strChunck[strChunck.Count() - 1].ToString());
                int CodCategoria = Convert.ToInt32(strChunck[0].ToString().Substring(3));

                // Find returns null when no field matches; the next line then throws and the catch
                // below ends the click without effect.
                ValoriCorpoDocumento corpoCat = this.ListaDatiUserControl.Find(c => c.CorpoCat.CodCategoria == CodCategoria && c.CorpoCat.NumCampo == NumCampoCat);
                frmFiltroDinamico frmRicerca = new frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom.Generico, Convert.ToInt32(corpoCat.CorpoCat.CodTabella), null, null);
                frmRicerca.StartPosition = FormStartPosition.CenterScreen;

                // ShowDialog blocks until the search form closes, so ItemTabellaBase is read only
                // after the user has made or cancelled a choice.
                frmRicerca.ShowDialog();
                string strReturn = frmRicerca.ItemTabellaBase;
                // A null or empty result means nothing was chosen, and no reload happens.
                if (strReturn != null && strReturn != string.Empty)
                {
                    // VisualizzaDati stores the full combo name, suffix included, in the button's
                    // Tag when it creates the button.
                    string nomecontrollo = ((RadButton)sender).Tag.ToString();
                    // The combo may sit on either page, so both are checked and the reload runs
                    // for each page where the name is found.
                    if (this.viewDocumento.Controls[nomecontrollo] != null)
                    {
                        int intCodTabella = this.GetCodTabellaBaseFromCombo(nomecontrollo);
                        int intCodGruppo = this.GetCodGruppoBaseFromCombo(nomecontrollo);
                        this.RicaricaTabellaBase(intCodTabella, intCodGruppo, strReturn);
                    }

                    if (this.viewSistema.Controls[nomecontrollo] != null)
                    {
                        int intCodTabella = this.GetCodTabellaBaseFromCombo(nomecontrollo);
                        int intCodGruppo = this.GetCodGruppoBaseFromCombo(nomecontrollo);
                        this.RicaricaTabellaBase(intCodTabella, intCodGruppo, strReturn);
                    }
                }

                frmRicerca.Dispose();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Evento al mouseover sul testo, imposta il suggerimento su mouse over
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void txt_ToolTipTextNeeded(object sender, ToolTipTextNeededEventArgs e)
        {
            // The tooltip is read at hover time from the box's current text, so it follows edits,
            // unlike the fixed text set with SetToolTip when the box was built.
            try
            {
                RadTextBox txt = (RadTextBox)sender;
                e.ToolTipText = txt.Text;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Evento che scatta all'apertura del calendario
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DateTimePickerElement_Opening(object sender, CancelEventArgs e)
        {
            // 1900-01-01 is also the MinDate set on new pickers, so a picker still at that value
            // counts as unset and its calendar opens on today's date instead.
            DateTime dataImpostata = ((VELTADEX_RadDateTimePicker)sender).Value;
            DateTime DtStandard = new DateTime(1900, 01, 01);
            if (dataImpostata == DtStandard)
            {
                ((VELTADEX_RadDateTimePicker)sender).Value = DateTime.Now;
            }
        }

        /// <summary>
        /// Evento che scatta quando viene fatto doppio click sul testo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Txt_DoubleClick(object sender, EventArgs e)
        {
            // The sender is the inner text box item, because VisualizzaDati attaches this handler
            // to TextBoxElement.TextBoxItem. A read-only item forces non-editable mode whatever
            // IsEditabile says, and the string returned by ClsException.GestException is written
            // back only when editing is allowed.
            try
            {
                RadTextBoxItem txt = (RadTextBoxItem)sender;
                bool bEditabile = this.IsEditabile;
                if (txt.ReadOnly)
                {
                    bEditabile = false;
                }

                string valore = ClsException.GestException(txt.Text, enumErrorType.ERRORE, true, bEditabile, "Txt_DoubleClick");
                if (bEditabile)
                {
                    txt.Text = valore;
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Logica per avere il nome del controllo
        /// </summary>
        /// <param name="corpoCategoria"></param>
        /// <returns></returns>
        private bool GetNomeControllo(CorpoCategoria corpoCategoria, out string NomeControllo)
        {
            // The name depends on the field kind: key fields with a nonzero CodCampo get "cmb",
            // types A, N and V get "txt", and D gets "dt". Example: category 12, field 3, key
            // field gives "cmb12_3", and the caller still has to add the "_GR.._TB.." suffix. Any
            // other type leaves the name empty but still returns true; only an exception, such as
            // a null Tipo, returns false. The callers in this class ignore the returned flag.
            try
            {
                NomeControllo = string.Empty;
                // The key test comes before the type tests, so a key field always gets a combo
                // name, whatever its Tipo.
                if (corpoCategoria.CodCampo != 0 && corpoCategoria.ChiavePrimaria == true)
                {
                    NomeControllo = this.GetNome("cmb", corpoCategoria);
                }
                else if (corpoCategoria.Tipo.Equals("A") || corpoCategoria.Tipo.Equals("N") || corpoCategoria.Tipo.Equals("V"))
                {
                    NomeControllo = this.GetNome("txt", corpoCategoria);
                }
                else if (corpoCategoria.Tipo.Equals("D"))
                {
                    NomeControllo = this.GetNome("dt", corpoCategoria);
                }

                return true;
            }
            catch
            {
                NomeControllo = string.Empty;
                return false;
            }
        }

        /// <summary>
        /// Logica per avere il nome del controllo
        /// </summary>
        /// <param name="corpoCategoria"></param>
        /// <returns></returns>
        private string GetNome(string prefisso, CorpoCategoria corpoCategoria)
        {
            // Only the five prefixes used in this class are accepted; any other prefix gives an
            // empty name.
            if (prefisso.Equals("txt") || prefisso.Equals("btn") || prefisso.Equals("cmb") || prefisso.Equals("dt") || prefisso.Equals("lbl"))
            {
                // Format is prefix + CodCategoria + "_" + NumCampo, for example "lbl12_3" or
                // "btn12_3".
                return prefisso + corpoCategoria.CodCategoria.ToString() + "_" + corpoCategoria.NumCampo.ToString();
            }

            return string.Empty;
        }

        private void label_Click(object sender, EventArgs e)
        {
            // Clicking toggles the "keep this value" mark: a red label makes VisualizzaDati skip
            // loading the stored value into its control and, for key combos, replay the base-table
            // lookup from the combo's current text.
            RadLabel lblConfigurazione = (RadLabel)sender;

            if (lblConfigurazione.ForeColor == Color.Red)
            {
                // Clearing the local ForeColor value on the root element brings back the theme
                // color, and the next line assigns that color back as the control's own value.
                lblConfigurazione.RootElement.ResetValue(VisualElement.ForeColorProperty);
                lblConfigurazione.ForeColor = lblConfigurazione.ForeColor;
            }
            else
            {
                lblConfigurazione.ForeColor = Color.Red;
            }
        }

        /// <summary>
        /// For every visible field it reads the control's text into a new ValoriCorpoDocumento,
        /// then checks the data type and then the field's value rules. It stops at the first
        /// failure and leaves that check's message in retVal. ListaDatiUserControl is not changed.
        /// </summary>
        private bool ValidaDati(out string retVal)
        {
            retVal = string.Empty;
            foreach (ValoriCorpoDocumento corpo in this.ListaDatiUserControl)
            {
                if (corpo.CorpoCat.NascondiAdUtente == false && corpo.CorpoCat.Visibile == true)
                {
                    string nomecontrollo = string.Empty;
                    this.GetNomeControllo(corpo.CorpoCat, out nomecontrollo);
                    // A separate object is validated, so a failed check leaves the stored list
                    // values untouched.
                    ValoriCorpoDocumento newCorpo = new ValoriCorpoDocumento(this);
                    newCorpo.CorpoCat = corpo.CorpoCat;
                    if (corpo.CorpoCat.CodCampo != 0 && corpo.CorpoCat.ChiavePrimaria == true)
                    {
                        // Key fields live in combos whose names carry the group and table suffix,
                        // so the suffix must be added here too.
                        nomecontrollo = nomecontrollo + "_GR" + corpo.CorpoCat.CodGruppo.ToString() + "_TB" + corpo.CorpoCat.CodTabella.ToString();
                    }

                    this.contenitore = corpo.CorpoCat.CampoDiSistema == true ?
                                 this.viewSistema :
                                 this.viewDocumento;
                    if (this.contenitore.Controls[nomecontrollo] != null)
                    {
                        newCorpo.Valore = this.contenitore.Controls[nomecontrollo].Text;
                    }
                    else
                    {
                        // A visible field with no matching control is reported as an error with
                        // its description and makes validation fail; retVal stays empty in this
                        // case.
                        ClsException.GestException(this.GetMsg("26e0d964-f6d3-44d6-a69e-5ff29156b6fa") + corpo.CorpoCat.Descrizione + this.GetMsg("b5efb519-2b84-4a49-8417-993b5c1bab83"), enumErrorType.ERRORE, "ValidaDati");
                        return false;
                    }

                    // The type check runs before the value-rule check, so a value of the wrong
                    // type never reaches ValidaValore.
                    if (!newCorpo.ValidaTipoDato(out retVal, true))
                    {
                        return false;
                    }

                    if (!newCorpo.CorpoCat.ValidaValore(newCorpo.Valore, out retVal, true))
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        private void panel_Scroll(object sender, ScrollEventArgs e)
        {
            // Both pages hook this handler to their Scroll event in InitializeComponent; every
            // scroll repaints the whole control.
            this.Refresh();
        }

        private void UserControlDocumento_Resize(object sender, EventArgs e)
        {
            // InitializeComponent hooks this to the control's Resize event, so each size change
            // realigns the input controls.
            this.RidimensionaControlli();
        }

        private void RidimensionaControlli()
        {
            // Returns before any measuring while the page view is not on screen.
            if (!this.AttributiDocumento.IsDisplayed)
            {
                return;
            }

            this.SuspendLayout();
            // Right edge for inputs. Example with Width 400: Offset 368, a text box at X 120
            // becomes 248 wide, a drop-down at X 120 becomes 218 wide to leave room for its
            // button, and the button moves to X 342.
            int Offset = this.Width - 32;
            if (this.AttributiDocumento.Pages.Count > 0)
            {
                foreach (RadPageViewPage Pagina in this.AttributiDocumento.Pages)
                {
                    foreach (Control controllo in Pagina.Controls)
                    {
                        // Matching uses exact type names, so subclasses of these controls are not
                        // resized; labels are never touched.
                        if (controllo.GetType().Name == "RadTextBox")
                        {
                            RadTextBox ctlRadTextBox = (RadTextBox)controllo;
                            ctlRadTextBox.AutoSize = false;
                            // AutoSize is turned off first so the fixed height of 23 set here is
                            // kept.
                            ctlRadTextBox.Size = new System.Drawing.Size(Offset - ctlRadTextBox.Location.X, 23);
                        }

                        if (controllo.GetType().Name == "RadDropDownList")
                        {
                            RadDropDownList ctlRadDropDownList = (RadDropDownList)controllo;
                            ctlRadDropDownList.AutoSize = false;
                            ctlRadDropDownList.Size = new System.Drawing.Size(Offset - ctlRadDropDownList.Location.X - 30, 23);
                        }

                        if (controllo.GetType().Name == "RadButton")
                        {
                            RadButton ctlRadButton = (RadButton)controllo;
                            ctlRadButton.Location = new System.Drawing.Point(Offset - 26, ctlRadButton.Location.Y);
                        }

                        if (controllo.GetType().Name == "VELTADEX_RadDateTimePicker")
                        {
                            VELTADEX_RadDateTimePicker ctlRadDateTimePicker = (VELTADEX_RadDateTimePicker)controllo;
                            ctlRadDateTimePicker.Size = new System.Drawing.Size(Offset - ctlRadDateTimePicker.Location.X, 23);
                        }
                    }
                }
            }

            this.ResumeLayout();
        }

        public void AggiornaValoriTabBase(List<ValoriCorpoDocumento> valoriCambiare)
        {
            foreach (ValoriCorpoDocumento valore in valoriCambiare)
            {
                // CodTabella and CodGruppo are read through .Value, so a field without a table or
                // group code throws before any reload; each entry's Valore is used as the search
                // key.
                this.RicaricaTabellaBase(valore.CorpoCat.CodTabella.Value, valore.CorpoCat.CodGruppo.Value, valore.Valore);
            }
        }

        /// <summary>
        /// Rimuove tutti i controlli
        /// </summary>
        /// <param name="idCategoria"></param>
        public void RimuoviTuttiControlli(int idCategoria)
        {
            // Clears both pages only when a different category is requested or the id is 0; asking
            // again for the current category keeps every control so VisualizzaDati can reuse them
            // by name. IdCategoriaCorrente is not changed here.
            if (idCategoria != this.IdCategoriaCorrente || idCategoria == 0)
            {
                // The snapshot is needed because Clear empties the collection; each control is
                // disposed after it has been removed from the page.
                var toRemove = this.viewDocumento.Controls.Cast<Control>().ToList();
                this.viewDocumento.Controls.Clear();
                foreach (var control in toRemove)
                {
                    control.Dispose();
                }

                var toRemoveSis = this.viewSistema.Controls.Cast<Control>().ToList();
                this.viewSistema.Controls.Clear();
                foreach (var control in toRemoveSis)
                {
                    control.Dispose();
                }
            }
        }

        public void AggiornaDatiStringa(ValoriCorpoDocumento v)
        {
            // Only visible fields of type "A" are refreshed. A key field of type A resolves to the
            // unsuffixed "cmb" name, which no created control carries, so such a field is left
            // unchanged.
            if (v.CorpoCat.NascondiAdUtente == false && v.CorpoCat.Visibile == true && v.CorpoCat.Tipo.Equals("A"))
            {
                string nomecontrollo = string.Empty;
                this.GetNomeControllo(v.CorpoCat, out nomecontrollo);
                this.contenitore = v.CorpoCat.CampoDiSistema == true ?
                        this.viewSistema :
                        this.viewDocumento;

                if (this.contenitore.Controls[nomecontrollo] != null)
                {
                    Control txtStr = (RadTextBox)this.contenitore.Controls[nomecontrollo];
                    txtStr.AutoSize = true;
                    txtStr.Text = v.Valore;
                }
            }
        }

        /// <summary>
        /// Visualizza i dati
        /// </summary>
        /// <param name="listaCampi"></param>
        /// <param name="bIsEditabile"></param>
        public void VisualizzaDati(List<ValoriCorpoDocumento> listaCampi, bool bIsEditabile, int idCategoria, bool bEditProtocollo)
        {
            
            // This overload always passes false for bLockCampo, so bIsEditabile & bLockCampo is
            // false and no label gets the click-to-mark handler.
            bool binit = false;
            this.VisualizzaDati(listaCampi, bIsEditabile, idCategoria, bEditProtocollo, binit);

        }


        /// <summary>
        /// Visualizza i dati
        /// </summary>
        /// <param name="listaCampi"></param>
        /// <param name="bIsEditabile"></param>
        public void VisualizzaDati(List<ValoriCorpoDocumento> listaCampi, bool bIsEditabile, int idCategoria, bool bEditProtocollo, bool bLockCampo)
        {
            // Layout is suspended for the whole build and resumed only after all controls have
            // been added or updated.
            this.SuspendLayout();
            // Controls are cleared only when switching from one loaded category to another. On the
            // first load, or a reload of the same category, existing controls are found by name
            // and only their values and states are refreshed.
            if (idCategoria != this.IdCategoriaCorrente && this.IdCategoriaCorrente != 0)
            {
                this.RimuoviTuttiControlli(idCategoria);
            }

            this.IdCategoriaCorrente = idCategoria;

            this.ListaDatiUserControl = listaCampi;
            // Both properties get the same list reference passed in, not a copy.
            this.ListaDatiUserControlOriginale = listaCampi;

            this.IsEditabile = bIsEditabile;
            const int ButtonWidth = 24;
            // Example with Width 400: WidthControl is 400 - (24 + 8) = 368.
            int WidthControl = this.Width - (ButtonWidth + 8);
            int yposizione = 10;
            // Each page has its own row counter; both start at 10 and grow by 29 per visible field
            // on that page.
            int yposizioneSistema = 10;

            int maxLabelWidth = 0;
            int maxLabelWidthSys = 0;
            // Inputs begin at 20 + the widest label of their page, so each page lines up its own
            // column.
            int maxPositionLabel = 20;

            const string CampoObbligatorio = "*";

            try
            {
                //creo una lista per tenere traccia delle combo su cui ho cambiato il valore per 
                //ricaricare le label
                var listaGestitaDaTab = new List<string>();

                // The font comes from the grandparent, so this control must sit at least two
                // levels inside another control; otherwise this throws, the catch below reports it
                // and nothing is built.
                System.Drawing.Font fontCtlUser = this.Parent.Parent.Font;
                // First pass: measure every visible label, including the " *" added for mandatory
                // fields, so the input column lies right of the widest label on each page.
                foreach (var cat in listaCampi)
                {
                    if (cat.CorpoCat.NascondiAdUtente == false && cat.CorpoCat.Visibile == true)
                    {
                        string s = cat.CorpoCat.Descrizione.Trim();
                        if (cat.CorpoCat.Obbligatorio == true)
                        {
                            s = s + " " + CampoObbligatorio;
                        }

                        if (cat.CorpoCat.CampoDiSistema)
                        {
                            int widthLabel = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(s, fontCtlUser);
                            if (widthLabel > maxLabelWidthSys)
                            {
                                maxLabelWidthSys = widthLabel;
                            }
                        }
                        else
                        {
                            int widthLabel = Lanveren.BusinessObject.Utilities.ClsUtilityTelerik.GetLunghezzaLabel(s, fontCtlUser);
                            if (widthLabel > maxLabelWidth)
                            {
                                maxLabelWidth = widthLabel;
                            }
                        }

                    }
                }

                // Second pass: for each visible field create or reuse its label and input control,
                // set values and enabled states, and move down one row on its page.
                foreach (ValoriCorpoDocumento v in listaCampi)
                {
                    if (v.CorpoCat.NascondiAdUtente == false && v.CorpoCat.Visibile == true)
                    {
                        string nomecontrollo = string.Empty;
                        this.GetNomeControllo(v.CorpoCat, out nomecontrollo);
                        this.contenitore = v.CorpoCat.CampoDiSistema == true ?
                                 this.viewSistema :
                                 this.viewDocumento;

                        string nomeLbl = GetNome("lbl", v.CorpoCat);
                        bool bInsertLabel = true;
                        RadLabel lbl = null;
                        // A label already on the page is reused and keeps its color, so a red mark
                        // set earlier survives this call.
                        if (this.contenitore.Controls[nomeLbl] == null)
                        {
                            lbl = new RadLabel();
                            lbl.AutoSize = true;
                            lbl.Text = v.CorpoCat.Descrizione.Trim();
                            if (v.CorpoCat.Obbligatorio == true)
                            {
                                lbl.Text = lbl.Text + " " + CampoObbligatorio;
                            }
                        
                            lbl.Name = this.GetNome("lbl", v.CorpoCat);
                            // New labels go at X 5, in the current row of their own page.
                            lbl.Location = new System.Drawing.Point(5, v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                        } 
                        else
                        {
                            lbl = (RadLabel)this.contenitore.Controls[nomeLbl];
                            bInsertLabel = false;
                        }

                        bool bEnable = false;


                        // Labels become clickable only when editing is on and the lock flag is
                        // set; then only key combos and non-table document fields can be marked.
                        if (bIsEditabile & bLockCampo)
                        {
                            if (v.CorpoCat.CodCampo != 0 && v.CorpoCat.ChiavePrimaria == true)
                            {
                                bEnable = true;
                            }

                            if (v.CorpoCat.CodCampo == 0 && v.CorpoCat.CampoDiSistema == false)
                            {
                                bEnable = true;
                            }
                        }
                        if (bEnable == true)
                        {
                            lbl.Click += new EventHandler(this.label_Click);
                            // The "C" tag is what MantieniAttributi looks for when it marks labels
                            // red.
                            lbl.Tag = "C";
                        }
                        else
                        {
                            // Removing a handler that is not attached does nothing; a delegate
                            // made from the same method and instance matches, so a handler added
                            // by an earlier call is removed here.
                            lbl.Click -= new EventHandler(this.label_Click);
                            lbl.Tag = "";
                        }
                        if (bInsertLabel)
                        {
                            this.contenitore.Controls.Add(lbl);
                            // A newly added label starts from the theme color, not red.
                            lbl.RootElement.ResetValue(VisualElement.ForeColorProperty);
                                lbl.ForeColor = lbl.ForeColor;
                        }

                        // In read-only mode every red mark is cleared, so no value is kept in
                        // place of the stored one.
                        if (!bIsEditabile)
                        {
                            lbl.RootElement.ResetValue(VisualElement.ForeColorProperty);
                            lbl.ForeColor = lbl.ForeColor;
                        }

                        if (v.CorpoCat.CodCampo != 0 && v.CorpoCat.ChiavePrimaria == true)
                        {
                            // The group and table suffix makes the combo name carry the codes that
                            // cmbCategoria_SelectedIndexChanged and btn_Click parse back.
                            string nomecontrollocmb = nomecontrollo + "_GR" + v.CorpoCat.CodGruppo.ToString() + "_TB" + v.CorpoCat.CodTabella.ToString();
                            RadDropDownList cmb = null;
                            // Mutes the combo handler while the data source and text are assigned
                            // below; it is set back to true at the end of this branch.
                            this.bAbilitaChange = false;
                            if (this.contenitore.Controls[nomecontrollocmb] == null)
                            {
                                cmb = new RadDropDownList();
                                cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
                                cmb.AutoSize = false;
                                cmb.Name = nomecontrollocmb;
                                // Example with Width 400 and widest label 100: the combo starts at
                                // X 120 and is 368 - 24 - 100 = 244 wide. RidimensionaControlli,
                                // called at the end, then sets its final width from the control's
                                // width.
                                cmb.Location = new System.Drawing.Point((v.CorpoCat.CampoDiSistema ? maxPositionLabel + maxLabelWidthSys : maxPositionLabel + maxLabelWidth), v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                                cmb.Size = new System.Drawing.Size(WidthControl - (ButtonWidth) - (v.CorpoCat.CampoDiSistema ? maxLabelWidthSys : maxLabelWidth), 23);
                                cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbCategoria_SelectedIndexChanged);
                                this.contenitore.Controls.Add(cmb);
                               
                            }
                            else
                            {
                                cmb = (RadDropDownList)this.contenitore.Controls[nomecontrollocmb];
                            }

                            //Popolo la combo con il valore di database
                            CorpoTabellaBase corpoCatTabella = new CorpoTabellaBase();
                            DataTable dtCmb = new DataTable();
                            // Read-only mode only shows the stored value as text; no rows are
                            // loaded.
                            if (bIsEditabile == false)
                            {
                                cmb.Text = v.Valore;
                            }
                            else
                            {
                                // Rows are loaded once; a reused combo that already has items
                                // keeps them.
                                if (cmb.Items.Count == 0)
                                {
                                    TestaTabellaBase tb = TestaTabellaBase.GetByPk(v.CorpoCat.CodTabella);
                                    // Rows are loaded only when the table header's automatic-load
                                    // flag is "S"; otherwise the combo is bound to an empty
                                    // DataTable.
                                    if (tb.CaricamentoAutomaticoDatiInCategorie == "S")
                                    {
                                        ClsTabellaBase clsTabBase = new ClsTabellaBase(v.CorpoCat.CodTabella);
                                        clsTabBase.ValorizzaClasseTabellaByCodice(v.CorpoCat.CodTabella);
                                        if (tb.Generale == "S")
                                        {
                                            dtCmb = clsTabBase.GetTabellaBase(false, null, " AND ");
                                        }
                                        else
                                        {
                                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                            filtro.NomeFiltro = "CodiceDitta";
                                            filtro.Operatore = "=";
                                            filtro.Valore = ClsFramework.CodiceDitta;

                                            List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();
                                            ListaFiltri.Add(filtro);
                                            dtCmb = clsTabBase.GetTabellaBase(false,null, " AND ");
                                        }
                                    }
                                    corpoCatTabella = ClsTabellaBase.GetByCodTabellaCodCampo(v.CorpoCat.CodTabella, v.CorpoCat.CodCampo);
                                    cmb.DisplayMember = corpoCatTabella.Nome;
                                    // Display and value member are the same column, so
                                    // SelectedValue is the key text, which
                                    // cmbCategoria_SelectedIndexChanged passes on as the search
                                    // value.
                                    cmb.ValueMember = corpoCatTabella.Nome;
                                    cmb.DataSource = dtCmb;
                                }

                                // A red label keeps the combo's current text and queues the combo
                                // so its base table is reloaded from that text after the loop;
                                // otherwise the stored value is shown.
                                if (lbl.ForeColor == Color.Red)
                                {
                                    listaGestitaDaTab.Add(cmb.Name);
                                }
                                else
                                {
                                    cmb.Text = v.Valore;
                                }
                            }

                            if (bIsEditabile == false)
                            {
                                cmb.Enabled = false;
                            }
                            else
                            {
                                cmb.Enabled = true;
                            }

                            // One "..." button per key field, created only once; its Tag holds the
                            // combo name so btn_Click can find the combo it serves.
                            string nomebutton = this.GetNome("btn", v.CorpoCat);

                            if (this.contenitore.Controls[nomebutton] == null)
                            {
                                RadButton button = new RadButton();
                                button.Name = nomebutton;
                                button.Text = "...";
                                // Example continuing the one above: X = 100 + 20 + 244 = 364, just
                                // right of the combo, before RidimensionaControlli moves it.
                                button.Location = new System.Drawing.Point((v.CorpoCat.CampoDiSistema ? maxLabelWidthSys : maxLabelWidth) + maxPositionLabel + (WidthControl - (ButtonWidth) - (v.CorpoCat.CampoDiSistema ? maxLabelWidthSys : maxLabelWidth)), v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                                button.Size = new System.Drawing.Size(ButtonWidth, 24);
                                button.Click += new EventHandler(this.btn_Click);
                                button.Tag = cmb.Name;
                                this.contenitore.Controls.Add(button);
                            }

                            if (bIsEditabile == false)
                            {
                                this.contenitore.Controls[nomebutton].Enabled = false;
                            }
                            else
                            {
                                this.contenitore.Controls[nomebutton].Enabled = true;
                            }
                            // Handlers are re-enabled only after the combo's text and state are
                            // final.
                            this.bAbilitaChange = true;
                        }
                        else if (v.CorpoCat.Tipo.Equals("A") || v.CorpoCat.Tipo.Equals("N") || v.CorpoCat.Tipo.Equals("V"))
                        {
                            // The system "Tipo Protocollo" field gets a drop-down of protocol
                            // types in place of a text box, named with the plain "txt" name and no
                            // suffix.
                            if (v.CorpoCat.CampoDiSistema && v.CorpoCat.Nome == "Tipo Protocollo")
                            {
                                this.bAbilitaChange = false;
                                RadDropDownList cmb = null;
                                if (this.contenitore.Controls[nomecontrollo] == null)
                                {
                                    cmb = new RadDropDownList();
                                    cmb.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
                                    cmb.AutoSize = false;
                                    cmb.Name = nomecontrollo;
                                    cmb.Location = new System.Drawing.Point((v.CorpoCat.CampoDiSistema ? maxPositionLabel + maxLabelWidthSys : maxPositionLabel + maxLabelWidth), v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                                    cmb.Size = new System.Drawing.Size(WidthControl - (ButtonWidth), 23);
                                    cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbProtocollo_SelectedIndexChanged);
                                    this.contenitore.Controls.Add(cmb);
                                }
                                else
                                {
                                    cmb = (RadDropDownList)this.contenitore.Controls[nomecontrollo];
                                }

                                if (cmb.Items.Count == 0)
                                {
                                    cmb.DataSource = ClsProtocolloTipo.GetAllCollection();
                                    cmb.ValueMember = "Tipo";
                                    cmb.DisplayMember = "Tipo";
                                    // The blank item lets the user choose no type;
                                    // cmbProtocollo_SelectedIndexChanged clears the series when it
                                    // is selected.
                                    cmb.Items.Add(new RadListDataItem("", ""));
                                }
                                cmb.Text = v.Valore;
                                // Disabled by default; it is enabled only when the form is
                                // editable and the caller allows protocol editing.
                                cmb.Enabled = false;
                                if (bIsEditabile && bEditProtocollo)
                                {
                                    cmb.Enabled = true;
                                }
                                this.bAbilitaChange = true;
                            }
                            else
                            {
                                // Every other A, N or V field is a text box; system-field boxes
                                // are read-only from the moment they are created.
                                bool bInsert = true;
                                RadTextBox txt = null;
                                if (this.contenitore.Controls[nomecontrollo] == null)
                                {
                                    txt = new RadTextBox();
                                    txt.AutoSize = false;
                                    txt.Name = nomecontrollo;
                                    txt.Location = new System.Drawing.Point((v.CorpoCat.CampoDiSistema ? maxPositionLabel + maxLabelWidthSys : maxPositionLabel + maxLabelWidth), v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                                    txt.Size = new System.Drawing.Size(WidthControl - (v.CorpoCat.CampoDiSistema ? maxLabelWidthSys : maxLabelWidth), 23);
                                    if (v.CorpoCat.CampoDiSistema)
                                    {
                                        txt.ReadOnly = true;
                                    }
                                }
                                else
                                {
                                    bInsert = false;
                                    txt = (RadTextBox)this.contenitore.Controls[nomecontrollo];
                                }

                                // The fixed tooltip text is the box text at build time; the
                                // ToolTipTextNeeded handler, removed and added again so it is
                                // attached only once on reused boxes, supplies the current text.
                                RadToolTip toolTip = new RadToolTip();
                                toolTip.SetToolTip(txt, txt.Text);
                                txt.ToolTipTextNeeded -= new ToolTipTextNeededEventHandler(this.txt_ToolTipTextNeeded);
                                txt.ToolTipTextNeeded += new ToolTipTextNeededEventHandler(this.txt_ToolTipTextNeeded);
                                txt.ShowItemToolTips = true;
                                // A red label keeps what is in the box instead of the stored
                                // value.
                                if (lbl.ForeColor != Color.Red)
                                {
                                    txt.Text = v.Valore;
                                }

                                if (bIsEditabile == false)
                                {
                                    txt.ReadOnly = true;
                                    // The double-click handler is attached to the inner text box
                                    // item, which is the sender type Txt_DoubleClick expects.
                                    txt.TextBoxElement.TextBoxItem.DoubleClick -= new EventHandler(this.Txt_DoubleClick);
                                    txt.TextBoxElement.TextBoxItem.DoubleClick += new EventHandler(this.Txt_DoubleClick);
                                }
                                else
                                {
                                    // In edit mode, fields filled from a base table (nonzero table
                                    // and column codes) and system fields stay read-only, since
                                    // RicaricaTabellaBase sets their text.
                                    if ((v.CorpoCat.CodTabella != 0 && v.CorpoCat.CodCampo != 0) || v.CorpoCat.CampoDiSistema)
                                    {
                                        txt.ReadOnly = true;
                                    }
                                    else
                                    {
                                        txt.ReadOnly = false;
                                    }

                                }
                                // Only new boxes are added; reused ones are already on the page.
                                if (bInsert)
                                {
                                    this.contenitore.Controls.Add(txt);
                                }
                            }
                        }
                        else if (v.CorpoCat.Tipo.Equals("D"))
                        {
                            // Date fields use a picker whose minimum is 1900-01-01, the same date
                            // that DateTimePickerElement_Opening treats as unset.
                            bool bInsert = true;
                            VELTADEX_RadDateTimePicker dt = null;
                            if (this.contenitore.Controls[nomecontrollo] == null)
                            {
                                dt = new VELTADEX_RadDateTimePicker();
                                dt.AutoSize = true;
                                dt.Format = DateTimePickerFormat.Short;
                                dt.Name = nomecontrollo;
                                dt.Opening += DateTimePickerElement_Opening;
                                dt.MinDate = dt.MinDate = new DateTime(1900, 1, 1);
                                dt.DateTimePickerElement.TextBoxElement.MaskType = Telerik.WinControls.UI.MaskType.FreeFormDateTime;
                                dt.Location = new System.Drawing.Point((v.CorpoCat.CampoDiSistema ? maxPositionLabel + maxLabelWidthSys : maxPositionLabel + maxLabelWidth), v.CorpoCat.CampoDiSistema ? yposizioneSistema : yposizione);
                                dt.Size = new System.Drawing.Size(WidthControl - (v.CorpoCat.CampoDiSistema ? maxLabelWidthSys : maxLabelWidth), 23);
                            }
                            else
                            {
                                bInsert = false;
                                dt = (VELTADEX_RadDateTimePicker)this.contenitore.Controls[nomecontrollo];
                            }
                            if (v.CorpoCat.CodTabella != 0 && v.CorpoCat.CodCampo != 0)
                            {
                                dt.Enabled = false;
                            }
                            // The final rule: enabled only in edit mode and only for fields that
                            // are neither base-table columns nor system fields.
                            if (bIsEditabile == false)
                            {
                                dt.Enabled = false;
                            }
                            else
                            {
                                if ((v.CorpoCat.CodTabella != 0 && v.CorpoCat.CodCampo != 0) || v.CorpoCat.CampoDiSistema)
                                {
                                    dt.Enabled = false;
                                }
                                else
                                {
                                    dt.Enabled = true;
                                }
                            }

                            // A red label keeps the picker's current date; otherwise the stored
                            // value is loaded.
                            if (lbl.ForeColor != Color.Red)
                            {
                                // Any exception from assigning the raw text is ignored, and Value
                                // is set on the next lines anyway.
                                try
                                {
                                    dt.Text = v.Valore;
                                }
                                catch (Exception)
                                {
                                }

                                // An empty stored value shows today's date. A non-empty value that
                                // Convert.ToDateTime cannot parse throws, the outer catch reports
                                // it, and the remaining fields are not built.
                                if (v.Valore != string.Empty)
                                {
                                    dt.Value = Convert.ToDateTime(v.Valore);
                                }
                                else
                                {
                                    dt.Value = System.DateTime.Now;
                                }
                            }

                            if (bInsert)
                            {
                                this.contenitore.Controls.Add(dt);
                            }
                        }

                        // Rows are 29 pixels apart on each page.
                        if (v.CorpoCat.CampoDiSistema)
                        {
                            yposizioneSistema += 29;
                        }
                        else
                        {
                            yposizione += 29;
                        }
                      }
                    }

                // Replays the base-table lookup for every queued red-label combo, using its
                // current text as the key. Only names were queued, so both pages are searched, and
                // a name missing from a page gives null and is skipped.
                foreach (string nomecontrollo in listaGestitaDaTab)
                {
                    RadDropDownList cmb = (RadDropDownList)this.viewDocumento.Controls[nomecontrollo];
                    if (cmb != null)
                    {
                        string nomeControlloCombo = cmb.Name;

                        string valore_sorgente_di_ricerca = cmb.Text.ToString();
                        int intCodTabella = this.GetCodTabellaBaseFromCombo(nomeControlloCombo);
                        int intCodGruppo = this.GetCodGruppoBaseFromCombo(nomeControlloCombo);
                        this.strGlob = valore_sorgente_di_ricerca;
                        this.RicaricaTabellaBase(intCodTabella, intCodGruppo, valore_sorgente_di_ricerca);
                    }
                    cmb = (RadDropDownList)this.viewSistema.Controls[nomecontrollo];
                    if (cmb != null)
                    {
                        string nomeControlloCombo = cmb.Name;

                        string valore_sorgente_di_ricerca = cmb.Text.ToString();
                        int intCodTabella = this.GetCodTabellaBaseFromCombo(nomeControlloCombo);
                        int intCodGruppo = this.GetCodGruppoBaseFromCombo(nomeControlloCombo);
                        this.strGlob = valore_sorgente_di_ricerca;
                        this.RicaricaTabellaBase(intCodTabella, intCodGruppo, valore_sorgente_di_ricerca);
                    }
                }
            }
            catch (Exception ex)
            {
                // Controls added before the failure stay on the pages; layout is still resumed and
                // controls are resized below.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "VisualizzaDati");
            }

            this.ResumeLayout();
            // Resizing runs after layout resumes, which overrides the starting widths computed
            // above.
            this.RidimensionaControlli();
        }

        /// <summary>
        /// Ritorna i dati
        /// </summary>
        public bool GetDatiAggiornati(out List<ValoriCorpoDocumento> listaCampi, out string retVal)
        {
            // Validation runs first; on failure listaCampi is set to null and retVal holds the
            // message.
            retVal = string.Empty;
            listaCampi = new List<ValoriCorpoDocumento>();
            if (this.ValidaDati(out retVal))
            {
                foreach (ValoriCorpoDocumento corpo in this.ListaDatiUserControl)
                {
                    // Builds new entries so ListaDatiUserControl is not modified; hidden fields
                    // carry their stored Valore, visible ones take their control's text.
                    ValoriCorpoDocumento newCorpo = new ValoriCorpoDocumento(this);
                    newCorpo.CorpoCat = corpo.CorpoCat;
                    if (corpo.CorpoCat.NascondiAdUtente == false && corpo.CorpoCat.Visibile == true)
                    {
                        string nomecontrollo = string.Empty;
                        this.GetNomeControllo(corpo.CorpoCat, out nomecontrollo);
                        if (corpo.CorpoCat.CodCampo != 0 && corpo.CorpoCat.ChiavePrimaria == true)
                        {
                            nomecontrollo = nomecontrollo + "_GR" + corpo.CorpoCat.CodGruppo.ToString() + "_TB" + corpo.CorpoCat.CodTabella.ToString();
                        }

                        this.contenitore = corpo.CorpoCat.CampoDiSistema == true ?
                                 this.viewSistema :
                                 this.viewDocumento;
                        // ValidaDati has already failed for any visible field without a control,
                        // so on this path a control is found for each visible field.
                        if (this.contenitore.Controls[nomecontrollo] != null)
                        {
                            newCorpo.Valore = this.contenitore.Controls[nomecontrollo].Text;
                        }
                    }
                    else
                    {
                        newCorpo.Valore = corpo.Valore;
                    }

                    listaCampi.Add(newCorpo);
                }

                return true;
            }

            listaCampi = null;
            return false;
        }
        
        /// <summary>
        /// Turns every label tagged "C" on both pages red, so the next VisualizzaDati call keeps
        /// those fields' current values; only clickable labels carry that tag. Matching is by exact
        /// type name RadLabel.
        /// </summary>
        public void MantieniAttributi()
        {
            
            try
            {
                foreach (Control tmp in this.viewDocumento.Controls)
                {
                    if (tmp.GetType().Name.ToString() == "RadLabel")
                    {
                        RadLabel lblTxt = (RadLabel)tmp;
                        if (lblTxt.Tag != null && lblTxt.Tag.Equals("C") == true)
                        {
                            lblTxt.ForeColor = Color.Red;
                        }
                    }
                }

                foreach (Control tmp in this.viewSistema.Controls)
                {
                    if (tmp.GetType().Name.ToString() == "RadLabel")
                    {
                        RadLabel lblTxt = (RadLabel)tmp;
                        if (lblTxt.Tag != null && lblTxt.Tag.Equals("C") == true)
                        {
                            lblTxt.ForeColor = Color.Red;
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Aggiorna i controlli con i dati
        /// </summary>
        public void RefreshDati(List<ValoriCorpoDocumento> listaCampi)
        {
            // Writes the given values into controls that already exist and never creates any. A
            // control is updated only if its type name matches the kind the field expects;
            // otherwise the field is skipped. Errors go to ClsException.GestException.
            try
            {
                foreach (ValoriCorpoDocumento corpo in listaCampi)
                {
                    if (corpo.CorpoCat.NascondiAdUtente == false && corpo.CorpoCat.Visibile == true)
                    {
                        string nomecontrollo = string.Empty;
                        this.GetNomeControllo(corpo.CorpoCat, out nomecontrollo);
                        if (corpo.CorpoCat.CodCampo != 0 && corpo.CorpoCat.ChiavePrimaria == true)
                        {
                            this.contenitore = corpo.CorpoCat.CampoDiSistema == true ?
                                     this.viewSistema :
                                     this.viewDocumento;
                            nomecontrollo = nomecontrollo + "_GR" + corpo.CorpoCat.CodGruppo.ToString() + "_TB" + corpo.CorpoCat.CodTabella.ToString();
                            // With the flag cleared, setting the combo text does not start a
                            // base-table reload.
                            this.bAbilitaChange = false;
                            if (this.contenitore.Controls[nomecontrollo] != null && this.contenitore.Controls[nomecontrollo].GetType().Name.Trim().ToLower() == "RadDropDownList".Trim().ToLower())
                            {
                                Control rddLoc = (RadDropDownList)this.contenitore.Controls[nomecontrollo];
                                rddLoc.AutoSize = true;
                                rddLoc.Text = corpo.Valore;
                            }
                            this.bAbilitaChange = true;
                        }
                        else if (corpo.CorpoCat.Tipo.Equals("A") || corpo.CorpoCat.Tipo.Equals("N") || corpo.CorpoCat.Tipo.Equals("V"))
                        {
                            this.contenitore = corpo.CorpoCat.CampoDiSistema == true ?
                                     this.viewSistema :
                                     this.viewDocumento;
                            if (this.contenitore.Controls[nomecontrollo] != null && this.contenitore.Controls[nomecontrollo].GetType().Name.Trim().ToLower() == "RadTextBox".Trim().ToLower())
                            {
                                RadTextBox txtLoc = (RadTextBox)this.contenitore.Controls[nomecontrollo];
                                txtLoc.Text = corpo.Valore;
                            }
                        }
                        else if (corpo.CorpoCat.Tipo.Equals("D"))
                        {
                            this.contenitore = corpo.CorpoCat.CampoDiSistema == true ?
                                     this.viewSistema :
                                     this.viewDocumento;
                            if (this.contenitore.Controls[nomecontrollo] != null && this.contenitore.Controls[nomecontrollo].GetType().Name.Trim().ToLower() == "VELTADEX_RadDateTimePicker".Trim().ToLower())
                            {
                                Control dtLoc = (VELTADEX_RadDateTimePicker)this.contenitore.Controls[nomecontrollo];
                                dtLoc.AutoSize = true;
                                dtLoc.Text = corpo.Valore;
                            }
                        }
                    }
                }

                // Resizes after the values are written, because the loop turns AutoSize on for
                // combos and date pickers.
                this.RidimensionaControlli();
            }
            catch (Exception E)
            {
                ClsException.GestException(E.ToString(), enumErrorType.ERRORE, "RefreshDati");
            }
        }

        /// <summary>
        /// Aggiorno il Sistema
        /// </summary>
        public void AggiornaNumeroProtocollo(int numProtocollo)
        {
            // Writes the number into the first "Numero Protocollo" field whose control exists,
            // then stops.
            foreach (ValoriCorpoDocumento campi in this.ListaDatiUserControl)
            {
                if (campi.CorpoCat.Nome == "Numero Protocollo")
                {
                    string nomecontrollo = string.Empty;
                    this.GetNomeControllo(campi.CorpoCat, out nomecontrollo);
                    this.contenitore = campi.CorpoCat.CampoDiSistema == true ?
                             this.viewSistema :
                             this.viewDocumento;

                    if (this.contenitore.Controls[nomecontrollo] != null)
                    {
                        Control numProt = (RadTextBox)this.contenitore.Controls[nomecontrollo];
                        numProt.AutoSize = true;
                        numProt.Text = numProtocollo.ToString();
                        return;
                    }
                }
            }
        }

        public void GetNumeroTipoProtocollo(int codCategoria,ref string numProtocolloc,ref string tipoProtocollo)
        {
            // Reads the protocol number and type from the current controls. Both ref values stay
            // unchanged when the matching field or control is missing.
            foreach (ValoriCorpoDocumento campi in this.ListaDatiUserControl)
            {
                if (campi.CorpoCat.Nome == "Numero Protocollo")
                {
                    string nomecontrollo = string.Empty;
                    this.GetNomeControllo(campi.CorpoCat, out nomecontrollo);
                    this.contenitore = campi.CorpoCat.CampoDiSistema == true ?
                             this.viewSistema :
                             this.viewDocumento;

                    if (this.contenitore.Controls[nomecontrollo] != null)
                    {
                        RadTextBox numProt = (RadTextBox)this.contenitore.Controls[nomecontrollo];
                        numProt.AutoSize = true;
                        numProtocolloc = numProt.Text.ToString();
                    }
                }
                // The type lookup does not reassign contenitore, so it searches the page set by
                // the preceding "Numero Protocollo" lookup or an earlier call.
                if (campi.CorpoCat.Nome == "Tipo Protocollo")
                {
                    string nomecontrollo = string.Empty;
                    this.GetNomeControllo(campi.CorpoCat, out nomecontrollo);
                    if (this.contenitore.Controls[nomecontrollo] != null)
                    {
                        RadDropDownList cmb = (RadDropDownList)this.contenitore.Controls[nomecontrollo];
                        // The selected value is preferred; the shown text is used only when
                        // nothing is selected.
                        if (cmb.SelectedValue != null)
                        {
                            tipoProtocollo = cmb.SelectedValue.ToString();
                        }
                        else
                        {
                            tipoProtocollo = cmb.Text;
                        }
                    }
                }
            }
            // When no type was found, the category's header protocol type is used, provided it is
            // neither null nor empty.
            if (tipoProtocollo == "")
            {
                ClsCategoria obj = new ClsCategoria(this);
                obj.ValorizzaClasseCategoriaByCodice(codCategoria);
                if (obj != null && obj.TestataCAT.TipoProtocollo != null && obj.TestataCAT.TipoProtocollo != string.Empty)
                {
                    tipoProtocollo = obj.TestataCAT.TipoProtocollo;
                }
            }
        }
    }

}
#pragma warning restore 1591

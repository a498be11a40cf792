/*
 * Drives the extended document search on this form: it builds filter rows, reads them back into
 * the current search, runs it, and acts on the per-category results. The handlers share form
 * state: ricercaCorrente holds the search header and filtro its detail rows. numerofiltri and
 * iWidthFiltro hold the row counter and the next vertical position in radPanel3, and
 * risultatoRicerca holds the last results. Each filter row's controls are found in radPanel3 by a
 * name prefix constant plus the row's IdProgressivo, so reading, adding and deleting rows all
 * depend on that naming. ReadFiltri must run before a search is executed or saved. Most handlers
 * report exceptions through Utility.ClsException.GestException instead of letting them propagate.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaDocumenti : VELTADEX_RadForm
    {
        #region Metodi


        /// <summary>
        /// Copies the header controls and every filter row's controls into ricercaCorrente and the
        /// items of filtro, then rebuilds the query text shown in txtQuery. Returns true on
        /// success, or false after reporting an exception, so callers only search or save when the
        /// objects match the screen.
        /// </summary>
        private Boolean ReadFiltri()
        {
            try
            {
                // A visible txtNuovaRicerca means an unsaved new search, so the description is
                // taken from the text box instead of the saved-search dropdown.
                if (this.txtNuovaRicerca.Visible)
                {
                    ricercaCorrente.Descrizione = this.txtNuovaRicerca.Text;
                    // A null id marks the header as new; ElaboraRicercaEstesa and
                    // btnSalvaRicerca_Click accept a null id only while txtNuovaRicerca is
                    // visible.
                    ricercaCorrente.IdTestataRicerca = null;
                }
                else
                {
                    ricercaCorrente.Descrizione = this.ddlRicerche.Text.ToString();
                }
                ricercaCorrente.VisualizzaRevisioni = this.chkVisualizzaVersioni.Checked;
                ricercaCorrente.VisualizzaScaduti = this.ckScaduti.Checked;
                ricercaCorrente.VisualizzaFirmati = this.ckFirmati.Checked;
                ricercaCorrente.VisualizzaNonFirmati = this.ckNonFirmati.Checked;

                // With nothing selected, the first entry of ddlTipoFiltro becomes the joining
                // word, so TipoQuery is always filled here; an empty list would throw and make the
                // method return false.
                if (this.ddlTipoFiltro.SelectedValue != null)
                    ricercaCorrente.TipoQuery = this.ddlTipoFiltro.SelectedValue.ToString();
                else
                    ricercaCorrente.TipoQuery = this.ddlTipoFiltro.Items.First.Value.ToString();

                // First pass: each field is reset to an empty string before reading, so a row
                // whose control is missing or hidden (because it belongs to another row type)
                // stores "" rather than keeping an earlier value.
                foreach (ClsRicercaDettaglio item in filtro)
                {
                    RadDropDownList ddlPrimoOperatore = new RadDropDownList();
                    ddlPrimoOperatore = (RadDropDownList)this.radPanel3.Controls[(ddlPrimoOperatore.Name)];

                    if (ddlPrimoOperatore != null)
                        item.Tipo = ddlPrimoOperatore.SelectedValue.ToString();

                    RadDropDownList ddlMetadato = new RadDropDownList();
                    ddlMetadato = (RadDropDownList)this.radPanel3.Controls[CTL_DDL_METADATO + item.IdProgressivo];

                    item.NomeMetadato = "";
                    if (ddlMetadato != null && ddlMetadato.Visible)
                    {
                        if (ddlMetadato.SelectedValue != null)
                            item.NomeMetadato = ddlMetadato.SelectedValue.ToString();
                    }

                    RadDropDownList ddlCampoSistema = new RadDropDownList();
                    ddlCampoSistema = (RadDropDownList)this.radPanel3.Controls[CTL_DDL_CAMPOSISTEMA + item.IdProgressivo];

                    item.NomeCampoSistema = "";
                    if (ddlCampoSistema != null && ddlCampoSistema.Visible)
                    {
                        if (ddlCampoSistema.SelectedValue != null)
                            item.NomeCampoSistema = ddlCampoSistema.SelectedValue.ToString();
                    }

                    RadListView lvCategorie = new RadListView();
                    lvCategorie = (RadListView)this.radPanel3.Controls[CTL_LV_CATEGORIE + item.IdProgressivo];

                    // Category values are concatenated with a trailing separator, e.g. items 3 and
                    // 7 give "3;7;".
                    item.ElencoCategorie = "";
                    if (lvCategorie != null && lvCategorie.Visible)
                    {
                        foreach (var cat in lvCategorie.Items)
                            item.ElencoCategorie = item.ElencoCategorie + cat.Value.ToString() + ";";
                    }

                    RadDropDownList ddlPrimoOperatore1 = new RadDropDownList();
                    ddlPrimoOperatore1 = (RadDropDownList)this.radPanel3.Controls[CTL_DDL_OPERATORE_PRIMO + item.IdProgressivo];
                    // Same reset-then-read pattern: the operator is only taken from a visible
                    // dropdown with a selection.
                    item.Operatore = "";

                    if (ddlPrimoOperatore1 != null && ddlPrimoOperatore1.Visible)
                    {
                        if (ddlPrimoOperatore1.SelectedValue != null)
                            item.Operatore = ddlPrimoOperatore1.SelectedValue.ToString();
                    }

                    RadTextBox txtPrimoValore = new RadTextBox();
                    txtPrimoValore = (RadTextBox)this.radPanel3.Controls[CTL_TXT_PRIMOVALORE + item.IdProgressivo];
                    // Text box values are copied as typed; their format is checked separately by
                    // txtPrimoValore1_LostFocus, not here.
                    item.ValoreRicerca1 = "";

                    if (txtPrimoValore != null && txtPrimoValore.Visible)
                    {
                        item.ValoreRicerca1 = txtPrimoValore.Text;
                    }

                    RadTextBox txtSecondoValore = new RadTextBox();
                    txtSecondoValore = (RadTextBox)this.radPanel3.Controls[CTL_TXT_SECONDOVALORE + item.IdProgressivo];
                    item.ValoreRicerca2 = "";

                    if (txtSecondoValore != null && txtSecondoValore.Visible)
                    {
                        item.ValoreRicerca2 = txtSecondoValore.Text;
                    }
                }

                // Second pass: builds the readable query from the texts of checked rows, joined by
                // TipoQuery, and flags those rows as selected. For example, checked rows "A" and
                // "B" with TipoQuery "AND" give "A AND B".
                String strQuery = "";
                foreach (ClsRicercaDettaglio item in filtro)
                {
                    RadCheckBox chkFiltro1 = new RadCheckBox();
                    chkFiltro1 = (RadCheckBox)this.radPanel3.Controls[CTL_CHK_FILTRO + item.IdProgressivo];

                    // Every row is first marked unselected, so a row without a checkbox or with it
                    // unchecked is excluded.
                    item.selected = false;
                    if (chkFiltro1 != null && chkFiltro1.Checked)
                    {
                        // The joining word is inserted only between rows, never before the first
                        // one.
                        if (!String.IsNullOrEmpty(strQuery))
                            strQuery = strQuery + " " + ricercaCorrente.TipoQuery + " ";

                        strQuery = strQuery + chkFiltro1.Text;
                        item.selected = true;
                    }
                }

                txtQuery.Text = strQuery;

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ReadFiltri");
                return false;
            }

        }



        #endregion

        
        private void btnElaboraRicerca_Click(object sender, EventArgs e)
        {
            ElaboraRicercaEstesa();
        }

        /// <summary>
        /// Runs the current search across categories and binds the per-category summary to
        /// grdRisultatiRicercaEstesa. It stops with an information message when no header exists,
        /// or when the header has no id and the form is not in new-search mode. It then reads the
        /// filters, attaches them and searches only if Valida(true) accepts the header.
        /// </summary>
        private void ElaboraRicercaEstesa()
        {
            // The finally block restores the cursor after the early returns and after exceptions.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (ricercaCorrente == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ric_RicercaNonSelezionata, Utility.enumErrorType.INFORMAZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca == null && this.txtNuovaRicerca.Visible == false)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ric_RicercaNonSelezionata, Utility.enumErrorType.INFORMAZIONE);
                    return;
                }
                if (ReadFiltri())
                {
                    // The collection is attached after ReadFiltri, so validation and search see
                    // the freshly read values and selected flags.
                    ricercaCorrente.collFiltri = filtro;
                    if (ricercaCorrente.Valida(true))
                    {
                        int iTop = 0;
                        // TryParse sets iTop to 0 when txtTop is empty or not numeric, e.g. "abc"
                        // gives 0 and "50" gives 50.
                        Int32.TryParse(this.txtTop.Text, out iTop);

                        risultatoRicerca = ricercaCorrente.EseguiRicerca(true, null, iTop);

                        // Filters left on the grid from earlier results are cleared before
                        // rebinding, so they cannot hide rows of the new result.
                        this.grdRisultatiRicercaEstesa.FilterDescriptors.Clear();
                        this.grdRisultatiRicercaEstesa.DataSource = risultatoRicerca;
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ElaboraRicercaEstesa");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Leaves new-search mode by swapping the text box back for ddlRicerche, removes the
        /// dynamic rows, then reloads the selected saved search. The selection handler ignores its
        /// event args, so passing null is enough, and it loads only when bAttivaCaricamento is set
        /// and a value is selected.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            if (this.txtNuovaRicerca.Visible)
            {
                this.txtNuovaRicerca.Visible = false;
                this.ddlRicerche.Visible = true;
            }

            RimuoviControlli();
            this.ddlRicerche_SelectedIndexChanged(this, null);            
        }


        /// <summary>
        /// Opens the documents of the double-clicked category. When the parameter
        /// FiltroAutomaticoInRicercaInCategoria is on, FiltroCategoria runs first, before the row
        /// checks. A missing current row shows a message, while a row with no bound item returns
        /// silently.
        /// </summary>
        private void grdRisultatiRicercaEstesa_DoubleClick(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
                    FiltroCategoria();

                if (grdRisultatiRicercaEstesa.CurrentRow == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.globale_RigaNonSelezionata, Utility.enumErrorType.INFORMAZIONE);
                    return;
                }

                if (grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem == null)
                    return;

                int idCat = ((ClsRicercaRisultati)grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem).codCategoria;
                int numRis = ((ClsRicercaRisultati)grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem).numElementiTrovati;
                // A category with no results only produces an information message; execution
                // continues and still builds the search with numRis.
                if (numRis <= 0)
                    Utility.ClsException.GestException(Utility.enumErrore.ric_NoDocumentiTrovati, Utility.enumErrorType.INFORMAZIONE);

                int iTop = 0;
                Int32.TryParse(this.txtTop.Text, out iTop);

                // Stores a filter-extended search bound to this category, top value and count in
                // _ultimaRicercaAttiva, which AggiornaRicerca then applies.
                _ultimaRicercaAttiva = new Ricerca(Ricerca.TipoRicerca.FiltroEsteso, ricercaCorrente, idCat, iTop, numRis);
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "grdRisultatiRicercaEstesa_DoubleClick");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        /// <summary>
        /// Collects every document of every category in the last result and passes them to the zip
        /// export dialog. When risultatoRicerca is null or empty, nothing happens and no message is
        /// shown.
        /// </summary>
        private void btnExportRisultati_Click(object sender, EventArgs e)
        {
            try
            {
                List<Utility.Documento> listaDoc = new List<Utility.Documento>();

                //aggiungo input per tutti gli elementi della categoria
                if (risultatoRicerca != null && risultatoRicerca.Count > 0)
                {
                    for (int i = 0; i < risultatoRicerca.Count; i++)
                    {

                        // Categories with a zero count are skipped, so no extra query runs for
                        // them.
                        if (risultatoRicerca[i].numElementiTrovati > 0)
                        {
                            // Recupero gli elementi da ricercare.
                            List<ClsRicercaRisultati> listRicRisultati = ricercaCorrente.EseguiRicerca(false, risultatoRicerca[i].codCategoria, 0);

                            if (listRicRisultati != null && listRicRisultati.Count > 0)
                            {
                                // Only the first returned entry's table is read; a table without
                                // an IdCampo column or without rows adds nothing.
                                DataTable dt = listRicRisultati[0].dtCategoria;

                                // se i campi includono lo IDCAMPO
                                if (dt != null && dt.Columns.Contains("IdCampo") && dt.Rows.Count > 0)
                                {
                                    for (int k = 0; k < dt.Rows.Count; k++)
                                    {
                                        // Each IdCampo becomes a document key paired with the
                                        // category code; a value that is not numeric makes
                                        // Convert.ToInt32 throw, and the outer catch aborts the
                                        // whole export.
                                        string key = dt.Rows[k]["IdCampo"].ToString();
                                        Utility.Documento doc = new Utility.Documento(risultatoRicerca[i].codCategoria, Convert.ToInt32(key));
                                        listaDoc.Add(doc);
                                    }
                                }
                            }
                        }
                    }

                    // se la lista è vuota scrivi messaggio di errore e interrompi
                    if (listaDoc == null || listaDoc.Count == 0)
                    {
                        // Reached when every category had a zero count or yielded no IdCampo rows.
                        Utility.ClsException.GestException(Utility.enumErrore.ric_ListaIdCampiEmpty, Utility.enumErrorType.INFORMAZIONE);
                        return;
                    }

                    // faccio i controlli preliminari, verifico la presenza della directory di export e del file programUtility
                    string pathExport = ""
                            , programUtility = ""
                            , programFolder = ""
                            , parExport = ""
                            , parUtility = ""
                            , errore = "";


                    // Fills the export folder, utility program and parameters through out
                    // arguments; on false, errore holds the text shown as a warning and no dialog
                    // opens.
                    if (!ClsZip.ControlliPreliminariZip("Export", out pathExport, out programUtility, out parExport, out parUtility, out programFolder, out errore))
                    {
                        Utility.ClsException.GestException(errore, Utility.enumErrorType.ATTENZIONE, "btnExportRisultati_Click");
                        return;
                    }

                    frm_ParametriZip f = new frm_ParametriZip(pathExport, programUtility, parExport, parUtility, programFolder, listaDoc);
                    // ShowDialog blocks until the dialog closes, and the form is disposed
                    // explicitly afterwards.
                    f.ShowDialog();
                    f.Dispose();

                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnExportRisultati_Click");
            }
        }


        /// <summary>
        /// Deletes the saved search after confirmation. Unsaved searches, a missing header and a
        /// header without an id are refused with a message. After a confirmed delete, the rows are
        /// cleared and the dropdown is reloaded whatever Delete returned.
        /// </summary>
        private void btnEliminaRicerca_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.txtNuovaRicerca.Visible)
                {
                    Utility.ClsException.GestException("La ricerca corrente non è stata salvata, non è possibile eliminarla.", Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");
                    return;
                }
                if (ricercaCorrente == null)
                {
                    Utility.ClsException.GestException("La ricerca corrente non è stata stata selezionata, non è possibile eliminarla.", Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca == null)
                {
                    Utility.ClsException.GestException("La ricerca corrente non è stata stata selezionata, non è possibile eliminarla.", Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");
                    return;
                }

                if (ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.globale_CancellazioneConfermata, new string[] { ricercaCorrente.Descrizione }) == Utility.DialogResultBF.Yes)
                {
                    // A Delete return value of -1 is treated as failure; any other value counts as
                    // success.
                    if (ricercaCorrente.Delete() != -1)
                        Utility.ClsException.GestException("Cancellazione effettuata.", Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");
                    else
                        Utility.ClsException.GestException("Cancellazione non effettuata.", Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");

                    RimuoviControlli();

                    // Loading is suspended while LoadDll refills the dropdown, so selection
                    // changes during the refill do not call LoadRicerca. The explicit call then
                    // loads the resulting selection once.
                    bAttivaCaricamento = false;
                    LoadDll();
                    bAttivaCaricamento = true;
                    this.ddlRicerche_SelectedIndexChanged(this, null);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnEliminaRicerca_Click");
            }
        }

        /// <summary>
        /// Saves the current search with the same guards as ElaboraRicercaEstesa. SalvaFiltro runs
        /// only when ReadFiltri succeeded, so the saved values match the controls.
        /// </summary>
        private void btnSalvaRicerca_Click(object sender, EventArgs e)
        {
            try
            {
                if (ricercaCorrente == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ric_RicercaNonSelezionata, Utility.enumErrorType.ATTENZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca == null && this.txtNuovaRicerca.Visible == false)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.CampoNonImpostato, Utility.enumErrorType.INFORMAZIONE);
                    return;
                }

                if (ReadFiltri())
                    SalvaFiltro();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnSalvaRicerca_Click");
            }
        }

        /// <summary>
        /// Starts a blank search: a new header joined with "AND" and revision and expiry display
        /// off, plus an empty filter collection. It then switches the form to new-search mode with
        /// an empty name box.
        /// </summary>
        private void btnNuovaRicerca_Click(object sender, EventArgs e)
        {
            try
            {
                ricercaCorrente = new ClsRicercaTestata();
                ricercaCorrente.CodificaQuery = "";
                ricercaCorrente.TipoQuery = "AND";
                ricercaCorrente.VisualizzaRevisioni = false;
                ricercaCorrente.VisualizzaScaduti = false;
                filtro = new ClsRicercaDettaglio_Collection();

                RimuoviControlli();
                VisualizzaRicercaTestata();

                this.txtNuovaRicerca.Visible = true;
                this.txtNuovaRicerca.Text = "";
                this.ddlRicerche.Visible = false;

                // Resets row numbering, and places the next row at the Y coordinate of the
                // template checkbox chkFiltro; despite its name, iWidthFiltro holds a vertical
                // position.
                numerofiltri = 0;
                iWidthFiltro = this.chkFiltro.Location.Y;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnNuovaRicerca_Click");
            }
        }

        /// <summary>
        /// Appends a new filter row of type "M", selected by default, with an id of numerofiltri +
        /// 1. Its controls are created at iWidthFiltro, which then advances. The same guards as the
        /// search handlers apply.
        /// </summary>
        private void btnAddRiga_Click(object sender, EventArgs e)
        {
            try
            {
                if (ricercaCorrente == null)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ric_RicercaNonSelezionata, Utility.enumErrorType.ATTENZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca == null && this.txtNuovaRicerca.Visible == false)
                {
                    Utility.ClsException.GestException(Utility.enumErrore.ric_RicercaNonSelezionata, Utility.enumErrorType.ATTENZIONE);
                    return;
                }
                // The panel is hidden while controls are created and shown again at the end, so
                // the new row appears at once.
                this.radPanel3.Hide();

                ClsRicercaDettaglio newFiltro = new ClsRicercaDettaglio();
                newFiltro.IdProgressivo = numerofiltri + 1;
                newFiltro.IdTestataRicerca = ricercaCorrente.IdTestataRicerca;
                newFiltro.Tipo = "M";
                newFiltro.selected = true;
                newFiltro.ElencoCategorie = "";

                // A previous category row ("C") is taller than a checkbox row, so the next Y is
                // recomputed from its list view: e.g. list view at Y 100 with height 80 gives 100
                // + 5 + 80 = 185.
                if (filtro.Count > 0)
                {
                    ClsRicercaDettaglio tmpPrev = filtro[filtro.Count - 1];
                    if (tmpPrev.Tipo == "C")
                    {
                        RadListView lvCategorieTmp = new RadListView();
                        lvCategorieTmp = (RadListView)this.radPanel3.Controls[(CTL_LV_CATEGORIE + tmpPrev.IdProgressivo)];

                        if (lvCategorieTmp != null)
                        {
                            iWidthFiltro = lvCategorieTmp.Location.Y + 5 + this.lvCategorie.Height;
                        }
                    }
                }
                    

                filtro.Add(newFiltro);
                numerofiltri = numerofiltri + 1;

                // bAttivaEventi is cleared while CreaRiga builds the controls, so code that checks
                // the flag ignores changes made during construction.
                bAttivaEventi = false;
                CreaRiga(newFiltro);
                // Advances the position by a 5-pixel gap plus the checkbox height, e.g. Y 40 with
                // height 20 becomes 65.
                iWidthFiltro += 5;
                iWidthFiltro += this.chkFiltro.Height;
                bAttivaEventi = true;

                this.radPanel3.Refresh();
                this.radPanel3.Show();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnAddRiga_Click");
            }
        }

        /// <summary>
        /// Loads the chosen saved search, but only while bAttivaCaricamento is set and the selected
        /// value is not empty. The value is converted to an integer id, and a non-numeric value
        /// throws into the catch.
        /// </summary>
        private void ddlRicerche_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            try
            {
                if (bAttivaCaricamento)
                {
                    if ((this.ddlRicerche.SelectedValue != null && !String.IsNullOrEmpty(this.ddlRicerche.SelectedValue.ToString())))
                        LoadRicerca(Convert.ToInt32(this.ddlRicerche.SelectedValue));
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "ddlRicerche_SelectedIndexChanged");
            }
        }

        /// <summary>
        /// Opens a value picker filled with all protocol types, placed at the form location plus
        /// the button location. A non-empty choice is written into the first-value text box of the
        /// row that owns the button, found through GetRigaFiltro.
        /// </summary>
        private void btnTipoProtocollo_Click(object sender, EventArgs e)
        {
            RadButton btn = (RadButton)sender;
            frm_SelezionaValoreCampo frmTipoProtocollo = new frm_SelezionaValoreCampo(ClsProtocolloTipo.GetAllDatatable(), this.Location.X + btn.Location.X, this.Location.Y + btn.Location.Y);
            frmTipoProtocollo.ShowDialog(this.ParentForm);
            if (!String.IsNullOrEmpty(frmTipoProtocollo.ValoreSelezionato))
            {
                ClsRicercaDettaglio res = GetRigaFiltro((Control)sender);

                RadTextBox txtTmp = (RadTextBox)this.radPanel3.Controls[CTL_TXT_PRIMOVALORE + res.IdProgressivo];
                txtTmp.Text = frmTipoProtocollo.ValoreSelezionato;
            }

            frmTipoProtocollo.Dispose();
        }
        /// <summary>
        /// Validates a first-value box when it loses focus, according to its Tag: numeric tags (the
        /// integer type or "N") must match the pattern, and date tags must parse with
        /// DateTime.TryParse. Empty or blank text is accepted without checks.
        /// </summary>
        private void txtPrimoValore1_LostFocus(object sender, EventArgs e)
        {
            try
            {
                RadTextBox txtTmp = (RadTextBox)sender;

                if (txtTmp.Text.Trim() == String.Empty)
                    return;

                if (txtTmp.Tag.ToString() == Utility.Tipo.GetIntero() || txtTmp.Tag.ToString() == "N")
                {
                    // Accepts digits only, or digits with one dot followed by at least one digit:
                    // "12" and "12.5" pass, "12." fails.
                    System.Text.RegularExpressions.Regex filtroNumericoDecimali = new System.Text.RegularExpressions.Regex(@"^([0-9]*|\d*\.\d{1}?\d*)$");
                    if (!filtroNumericoDecimali.IsMatch(txtTmp.Text))
                    {
                        // The handler detaches itself while the message is shown and focus is put
                        // back, so the focus change does not fire the same validation again, then
                        // reattaches.
                        txtTmp.LostFocus -= new System.EventHandler(txtPrimoValore1_LostFocus);

                        Utility.ClsException.GestException(Utility.enumErrore.ric_TestoNumerico, Utility.enumErrorType.INFORMAZIONE);
                        txtTmp.Select();

                        txtTmp.LostFocus += new System.EventHandler(txtPrimoValore1_LostFocus);
                    }
                }

                if (txtTmp.Tag.ToString() == Utility.Tipo.GetData())
                {
                    DateTime dtTmp;
                    if (!DateTime.TryParse(txtTmp.Text, out dtTmp))
                    {
                        txtTmp.LostFocus -= new System.EventHandler(txtPrimoValore1_LostFocus);

                        Utility.ClsException.GestException(Utility.enumErrore.ric_TestoNonData, Utility.enumErrorType.INFORMAZIONE);
                        txtTmp.Select();

                        txtTmp.LostFocus += new System.EventHandler(txtPrimoValore1_LostFocus);
                    }
                }


            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "txtPrimoValore1_LostFocus");
            }
        }

        /// <summary>
        /// Clears the whole text as soon as a numeric box holds anything the pattern rejects, e.g.
        /// typing "12a" or "1.2.3" empties it. Unlike the LostFocus check, a trailing dot such as
        /// "12." is allowed here, so a number can be typed through it.
        /// </summary>
        private void txtPrimoValore1_TextChanged(object sender, EventArgs e)
        {
            try
            {
                RadTextBox txtTmp = (RadTextBox)sender;

                if (txtTmp.Tag.ToString() == Utility.Tipo.GetIntero() || txtTmp.Tag.ToString() == "N")
                {
                    System.Text.RegularExpressions.Regex filtroNumericoDecimali = new System.Text.RegularExpressions.Regex(@"^([0-9]*|\d*\.\d*)$");
                    if (!filtroNumericoDecimali.IsMatch(txtTmp.Text))
                    {
                        // Setting the text fires this handler again with "", which matches the
                        // pattern, so the clear does not repeat.
                        txtTmp.Text = "";
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.INFORMAZIONE, "txtPrimoValore1_TextChanged");
            }
        }

        /// <summary>
        /// Removes the filter row owning the clicked button. GetProgressivo returns -1 when no row
        /// is found, and then nothing happens. The height passed to DeleteRow matches the spacing
        /// used when rows are added: checkbox height + 5, or list view height + 5 for category
        /// rows.
        /// </summary>
        private void btnEliminaRiga1_Click(object sender, EventArgs e)
        {
            try
            {
                int idprogr = GetProgressivo((Control)sender);

                if (idprogr > -1)
                {
                    ClsRicercaDettaglio Scelto = filtro.Find(x => x.IdProgressivo == idprogr);

                    int widthTmp = this.chkFiltro.Height + 5;
                    if (Scelto.Tipo == "C")
                        widthTmp = this.lvCategorie.Height + 5;

                    filtro.Remove(Scelto);
                    DeleteRow(idprogr, widthTmp);
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, "btnEliminaRiga1_Click");
            }
        }


    }

}

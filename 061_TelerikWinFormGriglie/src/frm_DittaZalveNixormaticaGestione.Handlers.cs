/*
 * Handles the actions of the company screen and the controls that switch other fields on and off.
 * Saving validates the form, writes the company record, then the e-invoicing parameters when that
 * module is active, then the delegate rows, and finally raises currentDittaChanged. Restoring
 * reloads the company, its delegates and its parameters from storage and rebinds them through
 * VisualizzaDitta. The handlers share the Ditta, DittaFE and collDelegatiAssociati objects with
 * the rest of the form. The bGestisciEditabilita and bGestisciComboProvider flags let the loading
 * code set controls without these handlers reacting.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;

using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;


namespace TelerikWinFormGriglie
{
    /// <summary>
    /// The actions of the company screen: save, restore and close, the delegates, the order-module PEC
    /// boxes and folders, the relevant documents of the three owners and the fields that switch other
    /// fields on and off.
    /// </summary>
    public partial class frm_DittaZalveNixormaticaGestione
    {
        /// <summary>
        /// The table behind the delegates grid, built by LoadGrdDelegati. It stays null until then,
        /// and SalvaDelegati does nothing while it is null.
        /// </summary>
        private DataTable dtDelegati;
        /// <summary>
        /// Every known delegate. It maps an Id to a description when the grid is loaded and a
        /// description back to an Id when it is saved.
        /// </summary>
        private ClsAsZalveNixDelegati_Collection collDelegati;

        #region Salva / Ripristina / Esci

        /// <summary>
        /// The steps run in a fixed order. Each later step needs the earlier ones to have
        /// succeeded, and an exception stops the remaining steps, but records already written stay
        /// written.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                // A failed control validation stops the save before anything reaches storage.
                if (!this.ValidateChildren()) return;
                if (!Ditta.Valida()) return;
                if (Ditta.IsNew) Ditta.Insert(); else Ditta.Update();
                // From here on the record counts as stored, so the next save updates it and the
                // code that keys it is locked.
                Ditta.IsNew = false;
                txtCodice.Enabled = false;

                if (bModuloFE && DittaFE != null)
                {
                    // The parameters are keyed by the company code. Copying it here also links the
                    // parameters of a company that has just been inserted.
                    DittaFE.DittaZalveNix = Ditta.Codice;
                    if (DittaFE.IsNew) DittaFE.Insert(); else DittaFE.Update();
                    DittaFE.IsNew = false;
                }

                // Delegates are written after the company so that Ditta.Codice is already in place
                // for the link rows.
                SalvaDelegati();
                // Raised only when every write above has completed without an exception.
                currentDittaChanged?.Invoke(this, EventArgs.Empty);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
        }

        /// <summary>The grid rows become the company's delegates: the old rows go, the rows of the grid are written.</summary>
        private void SalvaDelegati()
        {
            // A null table means the grid was never loaded, so the stored links are left as they
            // are.
            if (dtDelegati == null) return;
            // Commits the cell still being edited into dtDelegati before its rows are read.
            grdDelegati.EndEdit();
            // Replace-all: every stored link is deleted, and then one link is inserted for each
            // row now in the grid.
            foreach (ClsASZalveNixDitteDelegati old in collDelegatiAssociati) old.Delete();
            collDelegatiAssociati = new ClsASZalveNixDitteDelegati_Collection();
            foreach (DataRow r in dtDelegati.Rows)
            {
                // Reading the values of a Deleted row throws, and those rows must not be written
                // anyway.
                if (r.RowState == DataRowState.Deleted) continue;
                // Matches by description, so the first delegate carrying that description wins. A
                // row whose description is empty or unknown gets no match and is skipped on the
                // next line.
                ClsAsZalveNixDelegati del = collDelegati.FirstOrDefault(d => d.DescrSintetica == r["DescrSintetica"] as string);
                if (del == null) continue;
                ClsASZalveNixDitteDelegati dd = new ClsASZalveNixDitteDelegati();
                dd.CodiceAnagrafeDittaImprInf = Ditta.Codice;
                dd.IdDelegato = del.Id;
                // An empty cell holds DBNull, which the as cast turns into null, so the validity
                // date is stored as missing.
                dd.DtInizioValDelegato = r["DtInizioValDelegato"] as DateTime?;
                dd.DtFineValDelegato = r["DtFineValDelegato"] as DateTime?;
                dd.Insert();
                collDelegatiAssociati.Add(dd);
            }
            // Marks all rows as unchanged and drops the deleted ones, so the table matches what
            // was just stored.
            dtDelegati.AcceptChanges();
        }

        /// <summary>
        /// Discards unsaved edits by reloading everything from storage and rebinding the controls,
        /// which also rebuilds the delegates grid.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            try
            {
                // A new company has nothing in storage to go back to.
                if (Ditta.IsNew) return;
                Ditta = ClsASZalveNixAnagrafiDitte.GetByPk(Ditta.Codice);
                Ditta.IsNew = false;
                collDelegatiAssociati = ClsASZalveNixDitteDelegati.GetByCodiceDittaAS(Ditta.Codice) ?? new ClsASZalveNixDitteDelegati_Collection();
                // When no parameters are stored, the object already in use is kept, so the FE
                // bindings still have a target.
                DittaFE = ClsFE_Parametri.GetByPk(Ditta.Codice) ?? DittaFE;
                VisualizzaDitta();
                Editabilita();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnRipristina_Click");
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion

        #region Editabilità

        /// <summary>Person or company fields by the kind of subject; the intermediary fields by their check.</summary>
        private void Editabilita()
        {
            // VisualizzaDitta turns the flag off while it rebinds, so the value changes that
            // binding triggers do not run this method halfway through.
            if (!bGestisciEditabilita) return;
            // Anything other than "G", including a null selection, counts as a natural person. For
            // example, "F" or null gives true, and "G" gives false.
            bool titFisica = Convert.ToString(ddlTitContab_TipoSoggetto.SelectedValue) != "G";
            radgbTitPersonaFisica.Enabled = titFisica;
            radgbTitPersonaGiuridica.Enabled = !titFisica;
            bool resFisica = Convert.ToString(ddlRespConserv_TipoSoggetto.SelectedValue) != "G";
            radgbResConPersonaFisica.Enabled = resFisica;
            radgbResConPersonaGiuridica.Enabled = !resFisica;
            bool autFisica = Convert.ToString(ddlAutorizedSigned_TipoSoggetto.SelectedValue) != "G";
            txtAutorizedSigned_Cognome.Enabled = autFisica;
            txtAutorizedSigned_Nome.Enabled = autFisica;
            ddlAutorizedSigned_Sesso.Enabled = autFisica;
            dtAutorizedSigned_DataNascita.Enabled = autFisica;
            txtAutorizedSigned_ComuneStatoNascita.Enabled = autFisica;
            txtAutorizedSigned_Provincia.Enabled = autFisica;
            txtAutorizedSigned_Denominazione.Enabled = !autFisica;
            // The intermediary fields can be edited only while its check is ticked.
            bool interm = chbIntermediarioTrasm_Usato.Checked;
            txtIntermediarioTrasm_CodFisc.Enabled = interm;
            txtIntermediarioTrasm_ImpegnoTrasm.Enabled = interm;
            txtIntermediarioTrasm_NumIscrCaf.Enabled = interm;
            dtIntermediarioTrasm_DataImpegno.Enabled = interm;
        }

        /// <summary>The fields of a section follow its "present" check.</summary>
        private void ImposteEditFE(RadCheckBox chk)
        {
            // Every sibling in the checkbox's container follows its Checked state. A sender that
            // is not a RadCheckBox arrives here as null and is ignored.
            if (chk == null || chk.Parent == null) return;
            foreach (Control c in chk.Parent.Controls)
                if (c != chk) c.Enabled = chk.Checked;
        }

        private void ddlTitContab_TipoSoggetto_SelectedValueChanged(object sender, EventArgs e) { Editabilita(); }
        private void ddlRespConserv_TipoSoggetto_SelectedValueChanged(object sender, EventArgs e) { Editabilita(); }
        private void ddlAutorizedSigned_TipoSoggetto_SelectedValueChanged(object sender, EventArgs e) { Editabilita(); }
        private void chbIntermediarioTrasm_Usato_ToggleStateChanged(object sender, StateChangedEventArgs args) { Editabilita(); }

        private void chkFE_Cedente_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args) { ImposteEditFE(sender as RadCheckBox); }
        private void chkFE_Cedente_Rea_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args) { ImposteEditFE(sender as RadCheckBox); }
        private void chkFE_Cedente_Contatti_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args) { ImposteEditFE(sender as RadCheckBox); }
        private void chkFE_Rappresent_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args) { ImposteEditFE(sender as RadCheckBox); }
        private void chkFE_Terzo_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args) { ImposteEditFE(sender as RadCheckBox); }

        // Name and surname or company name: one of the two pairs is filled in.
        private void optNomeCognome_CheckStateChanged(object sender, EventArgs e) { NomeODenominazione(optNomeCognome.IsChecked, txtFE_Cedente_Nome, txtFE_Cedente_Cognome, txtFE_Cedente_Denominazione); }
        /// <summary>
        /// The company-name option passes its negated state, so both options of a pair reach
        /// NomeODenominazione with the same meaning.
        /// </summary>
        private void opDenominazione_CheckStateChanged(object sender, EventArgs e) { NomeODenominazione(!opDenominazione.IsChecked, txtFE_Cedente_Nome, txtFE_Cedente_Cognome, txtFE_Cedente_Denominazione); }
        private void optRapNomeCognome_CheckStateChanged(object sender, EventArgs e) { NomeODenominazione(optRapNomeCognome.IsChecked, txtFE_Rappresent_Nome, txtFE_Rappresent_Cognome, txtFE_Rappresent_Denominazione); }
        private void optRappDenominazione_CheckStateChanged(object sender, EventArgs e) { NomeODenominazione(!optRappDenominazione.IsChecked, txtFE_Rappresent_Nome, txtFE_Rappresent_Cognome, txtFE_Rappresent_Denominazione); }
        private void optTerzoDenominazione_CheckStateChanged(object sender, EventArgs e) { NomeODenominazione(!optTerzoDenominazione.IsChecked, txtFE_Terzo_Nome, txtFE_Terzo_Cognome, txtFE_Terzo_Denominazione); }

        /// <summary>
        /// nomeCognome true enables name and surname and disables the company name. False does the
        /// reverse.
        /// </summary>
        private static void NomeODenominazione(bool nomeCognome, RadTextBox nome, RadTextBox cognome, RadTextBox denominazione)
        {
            nome.Enabled = cognome.Enabled = nomeCognome;
            denominazione.Enabled = !nomeCognome;
            // The pair that is switched off is emptied, so only one way of naming the subject
            // keeps a value.
            if (nomeCognome) denominazione.Text = ""; else { nome.Text = ""; cognome.Text = ""; }
        }

        // The third party is named by tax code or by VAT number (country and code).
        private void optTerzoCodFisc_CheckStateChanged(object sender, EventArgs e) { TerzoIdentificativo(optTerzoCodFisc.IsChecked); }
        /// <summary>
        /// Negated for the same reason as the company-name options: true always means identified by
        /// tax code.
        /// </summary>
        private void optTerzoPartitaIva_CheckStateChanged(object sender, EventArgs e) { TerzoIdentificativo(!optTerzoPartitaIva.IsChecked); }

        /// <summary>
        /// true enables only the tax code. false enables only the country and code pair.
        /// </summary>
        private void TerzoIdentificativo(bool codFisc)
        {
            txtFE_Terzo_CodiceFiscale.Enabled = codFisc;
            txtFE_Terzo_IdPaese.Enabled = txtFE_Terzo_IdCodice.Enabled = !codFisc;
        }

        #endregion

        #region Campi

        private void txtCodice_TextChanged(object sender, EventArgs e)
        {
            // Converts to upper case and keeps the caret in place. Setting Text raises this event
            // again, but the second pass finds the text already upper case and stops. For example,
            // "ab1" becomes "AB1".
            if (txtCodice.Text != txtCodice.Text.ToUpper()) { int pos = txtCodice.SelectionStart; txtCodice.Text = txtCodice.Text.ToUpper(); txtCodice.SelectionStart = pos; }
        }

        private void txtDescrizione_TextChanged(object sender, EventArgs e)
        {
            // The label's Tag follows the description as it is typed.
            lblCodice.Tag = txtDescrizione.Text;
        }

        private void txtTitContab_DomFisc_Provincia_TextChanged(object sender, EventArgs e) { Maiuscolo(sender as RadTextBox); }
        private void txtFE_Cedente_Nazione_TextChanged(object sender, EventArgs e) { Maiuscolo(sender as RadTextBox); }
        private void txtFE_Cedente_Organiz_Cap_TextChanged(object sender, EventArgs e) { SoloCifre(sender as RadTextBox, false); }
        private void txtFE_Cedente_Rea_Capitale_TextChanged(object sender, EventArgs e) { SoloCifre(sender as RadTextBox, true); }
        private void txtFE_PEC_maxDimInBytes_TextChanged(object sender, EventArgs e) { SoloCifre(sender as RadTextBox, false); }
        private void txtPassive_MaxDimFattInBytes_TextChanged(object sender, EventArgs e) { SoloCifre(sender as RadTextBox, false); }

        private void txtFE_Cedente_Rea_Capitale_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Accepts digits, comma, dot and control keys such as backspace. Every other key is
            // swallowed.
            e.Handled = !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && e.KeyChar != ',' && e.KeyChar != '.';
        }

        private void txtFE_PEC_maxDimInBytes_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Accepts only digits and control keys.
            e.Handled = !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar);
        }

        private static void Maiuscolo(RadTextBox txt)
        {
            // A null box, or text already in upper case, needs no change. The equality check also
            // stops the event from recursing when Text is set.
            if (txt == null || txt.Text == txt.Text.ToUpper()) return;
            int pos = txt.SelectionStart; txt.Text = txt.Text.ToUpper(); txt.SelectionStart = pos;
        }

        private static void SoloCifre(RadTextBox txt, bool decimali)
        {
            if (txt == null) return;
            // This check also catches pasted text, which KeyPress never sees. For example, "12a,5"
            // becomes "12,5" when decimals are allowed and "125" when they are not. The number of
            // separators is not limited.
            string s = new string(txt.Text.Where(c => char.IsDigit(c) || (decimali && (c == ',' || c == '.'))).ToArray());
            if (s != txt.Text) txt.Text = s;
        }

        // Dates are written back to the record as soon as they change.
        private void txtTitContab_DataNascita_ValueChanged(object sender, EventArgs e) { ScriviBinding(sender); }
        private void txtRespConserv_DataNascita_ValueChanged(object sender, EventArgs e) { ScriviBinding(sender); }
        private void dtAutorizedSigned_DataNascita_ValueChanged(object sender, EventArgs e) { ScriviBinding(sender); }
        private void dtIntermediarioTrasm_DataImpegno_ValueChanged(object sender, EventArgs e) { ScriviBinding(sender); }
        private void dtFE_Cedente_DataIscrizioneAlbo_ValueChanged(object sender, EventArgs e) { ScriviBinding(sender); }

        /// <summary>
        /// WriteValue pushes the control's value into the bound property immediately, whatever
        /// update mode the binding was created with.
        /// </summary>
        private static void ScriviBinding(object sender)
        {
            Control c = sender as Control;
            if (c == null) return;
            foreach (Binding b in c.DataBindings) b.WriteValue();
        }

        // SSL on 465, START_TLS on 587.
        private void cmbProtConnessioneSmtp_SelectedValueChanged(object sender, EventArgs e) { PortaSmtp(cmbProtConnessioneSmtp, txtFE_PEC_portaPec); }
        private void cmbPassive_ProtocolloSmtp_SelectedValueChanged(object sender, EventArgs e) { PortaSmtp(cmbPassive_ProtocolloSmtp, txtPassive_PortaPec); }

        private static void PortaSmtp(RadDropDownList cmb, RadTextBox porta)
        {
            // With no selection the port stays as it is. A value of 0 gives "465" and any other
            // number gives "587". A value that cannot be read as a number throws.
            if (cmb.SelectedValue == null) return;
            porta.Text = Convert.ToInt32(cmb.SelectedValue) == 0 ? "465" : "587";
        }

        private void pgDitta_SelectedPageChanged(object sender, EventArgs e)
        {
            // These grids load only when their page is shown, and again each time it is shown, so
            // they pick up changes made in the dialogs.
            if (pgDitta.SelectedPage == radPageNSO_PEC) LoadGrdNsoPec();
            else if (pgDitta.SelectedPage == radPageNSO_Cartelle) LoadGrdNsoCartelle();
        }

        private void pgDitta_PageIndexChanged(object sender, EventArgs e)
        {
            // Recomputes which fields can be edited whenever the page changes.
            Editabilita();
        }

        #endregion

        #region Documenti rilevanti

        private void edTitContab_RelevantDocument_ValueChanging(object sender, ValueChangingEventArgs e)
        {
            CaricaDocumento(e, b => Ditta.TitContab_RelevantDocument = b, n => Ditta.TitContab_RelevantDocument_NomeFile = n, lblTitContab_RelevantDocument_NomeFile);
        }

        private void edRespConserv_RelevantDocument_ValueChanging(object sender, ValueChangingEventArgs e)
        {
            CaricaDocumento(e, b => Ditta.RespConserv_RelevantDocument = b, n => Ditta.RespConserv_RelevantDocument_NomeFile = n, lblRespConserv_RelevantDocument_NomeFile);
        }

        private void edAutorizedSigned_RelevantDocument_ValueChanging(object sender, ValueChangingEventArgs e)
        {
            CaricaDocumento(e, b => Ditta.AutorizedSigned_RelevantDocument = b, n => Ditta.AutorizedSigned_RelevantDocument_NomeFile = n, lblAutorizedSigned_RelevantDocument_NomeFile);
        }

        /// <summary>The chosen file is read into the record; its name shows in the label.</summary>
        private void CaricaDocumento(ValueChangingEventArgs e, Action<byte[]> contenuto, Action<string> nome, RadLabel lbl)
        {
            // The editor's new value is taken as a file path. An empty path, or one with no file
            // behind it, leaves the record unchanged.
            string path = Convert.ToString(e.NewValue);
            if (string.IsNullOrEmpty(path) || !File.Exists(path)) return;
            // The whole file is read into memory and kept on the record until the company is
            // saved.
            contenuto(File.ReadAllBytes(path));
            nome(Path.GetFileName(path));
            lbl.Text = Path.GetFileName(path);
            lbl.Visible = true;
        }

        /// <summary>
        /// Clears both the content and the name. The editor is set to an empty path, which
        /// CaricaDocumento ignores.
        /// </summary>
        private void lblTitContab_RelevantDocument_Elimina_Click(object sender, EventArgs e)
        {
            Ditta.TitContab_RelevantDocument = null; Ditta.TitContab_RelevantDocument_NomeFile = null;
            lblTitContab_RelevantDocument_NomeFile.Visible = false; edTitContab_RelevantDocument.Value = "";
        }

        private void lblRespConserv_RelevantDocument_Elimina_Click(object sender, EventArgs e)
        {
            Ditta.RespConserv_RelevantDocument = null; Ditta.RespConserv_RelevantDocument_NomeFile = null;
            lblRespConserv_RelevantDocument_NomeFile.Visible = false; edRespConserv_RelevantDocument.Value = "";
        }

        private void lblAutorizedSigned_RelevantDocument_Elimina_Click(object sender, EventArgs e)
        {
            Ditta.AutorizedSigned_RelevantDocument = null; Ditta.AutorizedSigned_RelevantDocument_NomeFile = null;
            lblAutorizedSigned_RelevantDocument_NomeFile.Visible = false; edAutorizedSigned_RelevantDocument.Value = "";
        }

        private void lblTitContab_RelevantDocument_Esporta_Click(object sender, EventArgs e) { EsportaDocumento(Ditta.TitContab_RelevantDocument, Ditta.TitContab_RelevantDocument_NomeFile); }
        private void lblRespConserv_RelevantDocument_Esporta_Click(object sender, EventArgs e) { EsportaDocumento(Ditta.RespConserv_RelevantDocument, Ditta.RespConserv_RelevantDocument_NomeFile); }
        private void lblAutorizedSigned_RelevantDocument_Esporta_Click(object sender, EventArgs e) { EsportaDocumento(Ditta.AutorizedSigned_RelevantDocument, Ditta.AutorizedSigned_RelevantDocument_NomeFile); }

        /// <summary>
        /// With no stored content, no dialog opens. Otherwise the dialog suggests the stored file
        /// name.
        /// </summary>
        private void EsportaDocumento(byte[] contenuto, string nomeFile)
        {
            if (contenuto == null || contenuto.Length == 0) return;
            using (SaveFileDialog dlg = new SaveFileDialog { FileName = nomeFile })
            {
                if (dlg.ShowDialog(this) == DialogResult.OK) File.WriteAllBytes(dlg.FileName, contenuto);
            }
        }

        #endregion

        #region Delegati

        /// <summary>
        /// Builds a three-column table from the company's stored links and binds it to the grid.
        /// </summary>
        private void LoadGrdDelegati()
        {
            collDelegati = ClsAsZalveNixDelegati.GetAllCollection() ?? new ClsAsZalveNixDelegati_Collection();
            dtDelegati = new DataTable();
            dtDelegati.Columns.Add("DescrSintetica", typeof(string));
            dtDelegati.Columns.Add("DtInizioValDelegato", typeof(DateTime));
            dtDelegati.Columns.Add("DtFineValDelegato", typeof(DateTime));
            foreach (ClsASZalveNixDitteDelegati dd in collDelegatiAssociati)
            {
                // A link whose delegate Id is no longer among the delegates shows an empty
                // description. SalvaDelegati then finds no match for it, so that link is not
                // rewritten on the next save.
                ClsAsZalveNixDelegati del = collDelegati.FirstOrDefault(d => d.Id == dd.IdDelegato);
                // Boxing the nullable date first lets ?? turn a missing date into DBNull, which a
                // DataTable needs for an empty cell.
                dtDelegati.Rows.Add(del == null ? null : del.DescrSintetica, (object)dd.DtInizioValDelegato ?? DBNull.Value, (object)dd.DtFineValDelegato ?? DBNull.Value);
            }
            // Loaded rows start as unchanged, so only edits made later change their row state.
            dtDelegati.AcceptChanges();
            // The combo column offers the descriptions of every delegate. If the grid has no
            // column with that name, this step is skipped.
            GridViewComboBoxColumn col = grdDelegati.Columns["Delegato"] as GridViewComboBoxColumn;
            if (col != null) col.DataSource = collDelegati.Select(d => d.DescrSintetica).ToList();
            grdDelegati.DataSource = dtDelegati;
        }

        private void grdDelegati_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Cell edits are refused while the bindings are being rebuilt.
            e.Cancel = !bGestisciEditabilita;
        }

        /// <summary>The end of validity may not come before its start.</summary>
        private void grdDelegati_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (e.Row == null || e.Column == null) return;
            // During validation the edited cell still holds its old value, so the new value comes
            // from e.Value for that column and from the row for the other.
            object inizio = e.Column.Name == "DtInizioValDelegato" ? e.Value : e.Row.Cells["DtInizioValDelegato"].Value;
            object fine = e.Column.Name == "DtFineValDelegato" ? e.Value : e.Row.Cells["DtFineValDelegato"].Value;
            // Both dates must be present for the check to apply. For example, a start on the 10th
            // and an end on the 5th of the same month cancels the edit and shows a warning.
            if (inizio is DateTime && fine is DateTime && (DateTime)fine < (DateTime)inizio)
            {
                e.Cancel = true;
                ClsException.GestException("La data di fine validità precede la data di inizio.", enumErrorType.ATTENZIONE, "grdDelegati_CellValidating");
            }
        }

        private void tlbEliminaDelegato_Click(object sender, EventArgs e)
        {
            // Nothing is removed when there is no current row or its index is negative.
            if (grdDelegati.CurrentRow == null || grdDelegati.CurrentRow.Index < 0) return;
            grdDelegati.Rows.Remove(grdDelegati.CurrentRow);
        }

        #endregion

        #region NSO: caselle PEC e cartelle

        private void LoadGrdNsoPec()
        {
            // The list is filtered by the company code, which is read again on every load.
            grdNsoPec.DataSource = ClsNso_Mail.GetAllCollectionByDittaZalveNix(Ditta.Codice);
        }

        private void LoadGrdNsoCartelle()
        {
            grdNsoCartelle.DataSource = ClsNso_Cartelle.GetAllCollectionByDittaZalveNix(Ditta.Codice);
        }

        /// <summary>
        /// Both grids are read-only. Records change only through the dialogs opened by the toolbar.
        /// </summary>
        private void grdNsoPec_CellBeginEdit(object sender, GridViewCellCancelEventArgs e) { e.Cancel = true; }
        private void grdNsoCartelle_CellBeginEdit(object sender, GridViewCellCancelEventArgs e) { e.Cancel = true; }

        private void tlbNuovaPec_Click(object sender, EventArgs e)
        {
            // The new record is created already tied to this company and marked as new.
            ApriNsoPec(new ClsNso_Mail { DittaZalveNix = Ditta.Codice, IsNew = true });
        }

        private void tlbModificaPec_Click(object sender, EventArgs e)
        {
            // With no current row, or a row not bound to a ClsNso_Mail, nothing opens.
            ClsNso_Mail mail = grdNsoPec.CurrentRow?.DataBoundItem as ClsNso_Mail;
            if (mail != null) ApriNsoPec(mail);
        }

        private void ApriNsoPec(ClsNso_Mail mail)
        {
            // The grid is reloaded after the dialog closes, whatever result the dialog returns.
            using (frmConfiguraNsoPec frm = new frmConfiguraNsoPec(mail)) frm.ShowDialog(this);
            LoadGrdNsoPec();
        }

        private void tlbStrumenti_Elimina_Click(object sender, EventArgs e)
        {
            ClsNso_Mail mail = grdNsoPec.CurrentRow?.DataBoundItem as ClsNso_Mail;
            if (mail == null) return;
            string err;
            // A failed delete is reported with the message Delete returns. The grid is reloaded in
            // either case.
            if (!mail.Delete(out err)) ClsException.GestException(err, enumErrorType.ERRORE, "tlbStrumenti_Elimina_Click");
            LoadGrdNsoPec();
        }

        private void tlbNuoveCartelle_Click(object sender, EventArgs e)
        {
            // The new record is created already tied to this company and marked as new.
            ApriNsoCartelle(new ClsNso_Cartelle { DittaZalveNix = Ditta.Codice, IsNew = true });
        }

        private void tlbModificaCartelle_Click(object sender, EventArgs e)
        {
            ClsNso_Cartelle cart = grdNsoCartelle.CurrentRow?.DataBoundItem as ClsNso_Cartelle;
            if (cart != null) ApriNsoCartelle(cart);
        }

        private void ApriNsoCartelle(ClsNso_Cartelle cart)
        {
            // The grid is reloaded after the dialog closes, whatever result the dialog returns.
            using (frmConfiguraNsoCartelle frm = new frmConfiguraNsoCartelle(cart)) frm.ShowDialog(this);
            LoadGrdNsoCartelle();
        }

        private void tlbNsoStrumenti_Elimina_Click(object sender, EventArgs e)
        {
            ClsNso_Cartelle cart = grdNsoCartelle.CurrentRow?.DataBoundItem as ClsNso_Cartelle;
            if (cart == null) return;
            string err;
            // A failed delete is reported with the message Delete returns. The grid is reloaded in
            // either case.
            if (!cart.Delete(out err)) ClsException.GestException(err, enumErrorType.ERRORE, "tlbNsoStrumenti_Elimina_Click");
            LoadGrdNsoCartelle();
        }

        #endregion

        #region Provider

        /// <summary>The providers that send and that receive, with the company's current ones selected.</summary>
        private void LoadComboProvider()
        {
            // While the flag is off, the selection changes caused below do not touch the
            // checkboxes. The finally block turns it back on even if loading throws.
            bGestisciComboProvider = false;
            try
            {
                // Sending providers are loaded with (true, false) and receiving providers with
                // (false, true).
                ddlProviderInvio.DataSource = ClsFE_Provider.GetAllCollection(true, false);
                ddlProviderInvio.DisplayMember = "Descrizione";
                ddlProviderInvio.ValueMember = "CodiceProvider";
                ddlProviderRicezione.DataSource = ClsFE_Provider.GetAllCollection(false, true);
                ddlProviderRicezione.DisplayMember = "Descrizione";
                ddlProviderRicezione.ValueMember = "CodiceProvider";
                // A new company has no stored providers, so the combos and checkboxes keep their
                // current state.
                if (!Ditta.IsNew)
                {
                    string err = "";
                    ClsFE_ProviderDittaImp inv = ClsFE_ProviderDittaImp.GetProviderInvioByDitta(Ditta.Codice);
                    ClsFE_ProviderDittaImp ric = ClsFE_ProviderDittaImp.GetProviderRicezioneByDitta(Ditta.Codice, ref err);
                    // A company with no stored provider gets a null selection and an unticked
                    // checkbox.
                    ddlProviderInvio.SelectedValue = inv?.CodiceProvider;
                    ddlProviderRicezione.SelectedValue = ric?.CodiceProvider;
                    chkProviderInvio.Checked = inv != null;
                    chkProviderRicezione.Checked = ric != null;
                }
            }
            finally
            {
                bGestisciComboProvider = true;
            }
        }

        private void ddlProviderInvio_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // After loading, a user's selection ticks the checkbox, and a cleared selection
            // unticks it.
            if (bGestisciComboProvider) chkProviderInvio.Checked = ddlProviderInvio.SelectedIndex >= 0;
        }

        private void ddlProviderRicezione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (bGestisciComboProvider) chkProviderRicezione.Checked = ddlProviderRicezione.SelectedIndex >= 0;
        }

        #endregion
    }
}

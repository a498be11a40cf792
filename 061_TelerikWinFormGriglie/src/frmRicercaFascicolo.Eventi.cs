/*
 * Event handlers for the fascicolo search form: the results grid, the embedded ucFascicoli user
 * control, the automatic-search filters and the range filter controls. Most filter handlers call
 * Ricerca only when paramRicercaAutomatica is set, so with that flag off, changing a filter reruns
 * nothing. GetB_Ass decides whether checkbox selection in the grid is active and which collection
 * it targets: the calling document's, or FascicoliAss when a document list was supplied. The
 * DropInt, DropDecimal and DropDateTime handlers create a second "to" dropdown and value control
 * next to a filter on its first change, and only toggle them on later changes.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Data.SqlClient;

// Using Telerik
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI.Data;

// Using NTS
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaFascicolo : VELTADEX_RadForm
    {
        #region METODI E FUNZIONI

        private void grdRisultati_CellDoubleClick(object sender, GridViewCellEventArgs e)
        {
            // A double-click selects and closes only when no calling document is set; with
            // docChiamante set, a double-click does nothing and selection happens through the grid
            // checkboxes instead.
            if (docChiamante == null)
            {
                SelezionaFascicoli();
                Close();
            }
        }

        /// <summary>
        /// Metodo che restituisce la collezione dei fascicoli da associare,
        /// se il documento chiamante o la lista dei documenti sono valorizzati.
        /// </summary>
        /// <param name="Fascicoli">
        /// Corpo del fascicolo.
        /// </param>
        bool GetB_Ass(ref CorpoFascicoli_Collection Fascicoli)
        {
            // Returns false and leaves Fascicoli untouched when there is neither a calling
            // document nor a non-empty document list.
            bool _bRet = false;

            if (docChiamante != null)
            {
                // The caller's collection is created here on first use, so every later call
                // returns this same instance through the ref parameter.
                if (docChiamante.Fascicolo == null)
                {
                    docChiamante.Fascicolo = new CorpoFascicoli_Collection();
                }

                Fascicoli = docChiamante.Fascicolo;
                _bRet = true;
            }
            else if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                // A list with zero documents counts as absent and falls through to false.
                Fascicoli = FascicoliAss;
                _bRet = true;
            }

            return (_bRet);
        }

    #region CHIACCHIERATE TRA FORM

    /// <summary>
    /// The list is refreshed before the grid is shown again; when the control was opened on a
    /// document, that document is disposed and the whole form closes.
    /// </summary>
    private void ucFascicoli1_currentFascicoloChanged(object sender, EventArgs e)
        {
            Ricerca();
            pUserControl.Visible = false;
            pGriglia.Visible = true;

            if (ucFascicoli.Documento != null)
            {
                ucFascicoli.Documento.Dispose();
                Close();
            }
        }

        /// <summary>
        /// Same panel swap as the changed handler, but without a new search, since closing the
        /// control changes no data.
        /// </summary>
        private void ucFascicoli1_closedUc(object sender, EventArgs e)
        {
            pUserControl.Visible = false;
            pGriglia.Visible = true;

            if (ucFascicoli.Documento != null)
            {
                ucFascicoli.Documento.Dispose();
                Close();
            }
        }

        /// <summary>
        /// After an insert the form stays open on the refreshed grid, unlike the changed and closed
        /// handlers.
        /// </summary>
        private void ucFascicoli1_currentFascicoloInserted(object sender, EventArgs e)
        {
            Ricerca();
            pUserControl.Visible = false;
            pGriglia.Visible = true;
        }

        #endregion
        #region RICERCA AUTOMATICA

        /// <summary>
        /// Each of these five handlers reruns the search on every keystroke, selection, date or
        /// toggle change while paramRicercaAutomatica is true.
        /// </summary>
        private void txt_TextChanged(object sender, EventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        private void ddl_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        private void dt_ValueChanged(object sender, EventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        private void chkCompleto_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        private void chkBloccato_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        #endregion

        #region "INTERFACCIA DI RICERCA A GRIGLIA"

        /// <summary>
        /// Impedisce la modifica della selezione per i fascicoli bloccati.
        /// </summary>
        private void grdRisultati_ValueChanging(object sender, ValueChangingEventArgs e)
        {
            // This collection only fills the ref argument; only the boolean result is used, so the
            // lock applies only when GetB_Ass reports an active selection target.
            CorpoFascicoli_Collection _FascicoliAss = new CorpoFascicoli_Collection();

            if (GetB_Ass(ref _FascicoliAss))
            {
                if (grdRisultati.ActiveEditor is RadCheckBoxEditor)
                {
                    // The current row is expected to be bound to a TestaFascicolo; an unbound row
                    // gives null and the edit is allowed.
                    TestaFascicolo _testa = (TestaFascicolo)grdRisultati.CurrentRow.DataBoundItem;
                    if ((_testa != null) && (_testa.Blocco))
                    {
                        // Cancelling here keeps the checkbox of a locked fascicolo at its previous
                        // value.
                        e.Cancel = true;
                    }
                }
            }
        }

        private void grdRisultati_ValueChanged(object sender, EventArgs e)
        {
            // A selection that grdRisultati_ValueChanging let through is committed at once.
            if (grdRisultati.ActiveEditor is RadCheckBoxEditor)
                grdRisultati.EndEdit();
        }

        /// <summary>
        /// Only text that parses as a non-negative Int32 is accepted: "12" passes, while "-3",
        /// "abc", an empty string and "3000000000" (overflow) are all cancelled, so the box cannot
        /// be fully cleared.
        /// </summary>
        private void txtTop_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            try
            {
                Int32 _i = -1;
                if (Int32.TryParse(e.NewValue, out _i))
                {
                    if (_i < 0)
                    {
                        e.Cancel = true;
                    }
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                // Any exception is routed to ClsException.GestException as an ERRORE tagged with
                // this handler's name rather than propagating to the UI.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "txtTop_TextChanging");
            }

        }

        #endregion
        #region EVENTI CONTROLLI DI RICERCA

        private void ddlDataApertura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // The second range controls are hidden first, so any choice other than the range
            // option leaves them hidden.
            ddlDataAperturaA.Visible = false;
            dtDataApertura2.Visible = false;

            // The comparison is case-sensitive against the lowercased Msg_Da, so the dropdown's
            // value must be stored in lowercase.
            if (Convert.ToString(ddlDataApertura.SelectedValue) == Msg_Da.ToLower())
            {
                ddlDataAperturaA.Visible = true;
                dtDataApertura2.Visible = true;
            }

            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        private void ddlDataChiusura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            ddlDataChiusuraA.Visible = false;
            dtDataChiusura2.Visible = false;

            if (Convert.ToString(ddlDataChiusura.SelectedValue) == Msg_Da.ToLower())
            {
                ddlDataChiusuraA.Visible = true;
                dtDataChiusura2.Visible = true;
            }

            if (paramRicercaAutomatica)
            {
                this.Ricerca();
            }
        }

        /// <summary>
        /// Gestione dell'evento SelectedIndexChanged per la dropdown di tipo int
        /// </summary>
        private void DropInt_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            RadDropDownList _cmd = sender as RadDropDownList;
            // Control names follow a convention: a sender named "dropX" pairs with the main box
            // "textmskX", and the second controls are "dropX_A" and "dropX_TxtA".
            string _nome_textbox = _cmd.Name.Replace("drop", "textmsk");
            // Dropdown per la secondo filtro
            RadDropDownList ddlSecondoFiltro = new RadDropDownList();
            ddlSecondoFiltro.Name = _cmd.Name + "_A";
            // Layout: the second dropdown sits 232 pixels right of the sender and its value box
            // another 52 pixels further on the same row.
            ddlSecondoFiltro.Location = new System.Drawing.Point(_cmd.Location.X + 232, _cmd.Location.Y);
            ddlSecondoFiltro.Width = iWidthFilterA;
            ddlSecondoFiltro.Visible = false;
            // TextBox per il secondo filtro
            RadMaskedEditBox txtSecondoFiltro = new RadMaskedEditBox();
            txtSecondoFiltro.MaskType = MaskType.Numeric;
            txtSecondoFiltro.Mask = "D";
            txtSecondoFiltro.Name = _cmd.Name + "_TxtA";
            txtSecondoFiltro.Width = iWidthFilter;
            txtSecondoFiltro.Location = new System.Drawing.Point(ddlSecondoFiltro.Location.X + 52, _cmd.Location.Y);
            txtSecondoFiltro.Validating += Textmsk_Validating;
            txtSecondoFiltro.Visible = false;
            // Se i controlli esistono già, ne gestisco la visibilità
            if (panel1.Controls[ddlSecondoFiltro.Name] != null)
            {
                // Here SelectedText is compared with Msg_Da as is, not lowercased as in the date
                // dropdowns.
                if (_cmd.SelectedText.ToString() == Msg_Da)
                {
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = true;
                    panel1.Controls[txtSecondoFiltro.Name].Visible = true;
                }
                else
                {
                    // An empty selection also clears the main value, removing this filter
                    // entirely; any other choice keeps the main value.
                    if (_cmd.SelectedText == "")
                    {
                        panel1.Controls[_nome_textbox].ResetText();
                    }
                    // The second value is cleared whenever it is hidden, so a stale upper bound
                    // cannot carry into the next search.
                    panel1.Controls[txtSecondoFiltro.Name].ResetText();
                    panel1.Controls[txtSecondoFiltro.Name].Visible = false;
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = false;
                }

                // The search reruns only on this branch, where the controls already exist.
                if (paramRicercaAutomatica)
                {
                    this.Ricerca();
                }
            }
            // Se non esistono li creo e visualizzo quella relativa alla dropdown selezionata
            else
            {
                // On the first change the controls are only created and added, still hidden; no
                // visibility update or search happens until the next change. The objects built
                // above on later calls are used only for their names and then discarded.
                this.CaricaComboA(ddlSecondoFiltro);
                panel1.Controls.Add(ddlSecondoFiltro);
                panel1.Controls.Add(txtSecondoFiltro);
            }
        }

        /// <summary>
        /// Gestione dell'evento SelectedIndexChanged pdr la dropdown di tipo Decimal 
        /// </summary>
        private void DropDecimal_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            RadDropDownList _cmd = sender as RadDropDownList;
            string _nome_textbox = _cmd.Name.Replace("drop", "textmsk");
            // Dropdown per la secondo filtro
            RadDropDownList ddlSecondoFiltro = new RadDropDownList();
            ddlSecondoFiltro.Name = _cmd.Name + "_A";
            ddlSecondoFiltro.Location = new System.Drawing.Point(_cmd.Location.X + 232, _cmd.Location.Y);
            ddlSecondoFiltro.Width = iWidthFilterA;
            ddlSecondoFiltro.Visible = false;
            // TextBox per il secondo filtro
            RadMaskedEditBox txtSecondoFiltro = new RadMaskedEditBox();
            txtSecondoFiltro.MaskType = MaskType.Numeric;
            // The "f2" mask allows two decimal places, where the int variant uses "D" for whole
            // numbers.
            txtSecondoFiltro.Mask = "f2";
            txtSecondoFiltro.Name = _cmd.Name + "_TxtA";
            txtSecondoFiltro.Width = iWidthFilter;
            txtSecondoFiltro.Location = new System.Drawing.Point(ddlSecondoFiltro.Location.X + 52, _cmd.Location.Y);
            txtSecondoFiltro.Visible = false;
            // Se i controlli esistono già, ne gestisco la visibilità
            if (panel1.Controls[ddlSecondoFiltro.Name] != null)
            {
                if (_cmd.SelectedText.ToString() == Msg_Da)
                {
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = true;
                    panel1.Controls[txtSecondoFiltro.Name].Visible = true;
                }
                else
                {
                    if (_cmd.SelectedText == "")
                    {
                        panel1.Controls[_nome_textbox].ResetText();
                    }
                    panel1.Controls[txtSecondoFiltro.Name].ResetText();
                    panel1.Controls[txtSecondoFiltro.Name].Visible = false;
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = false;
                }

                if (paramRicercaAutomatica)
                {
                    this.Ricerca();
                }
            }
            // Se non esistono li creo e visualizzo quella relativa alla dropdown selezionata
            else
            {
                this.CaricaComboA(ddlSecondoFiltro);
                panel1.Controls.Add(ddlSecondoFiltro);
                panel1.Controls.Add(txtSecondoFiltro);
            }
        }

        /// <summary>
        /// Gestione dell'evento SelectedIndexChanged per la dropdown di tipo DateTime 
        /// </summary>
        private void DropDateTime_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            RadDropDownList _cmd = sender as RadDropDownList;
            // Date filters pair with a main control named "textX", without the "msk" part used by
            // the numeric variants.
            string _nome_textbox = _cmd.Name.Replace("drop", "text");
            // Dropdown per la secondo filtro
            RadDropDownList ddlSecondoFiltro = new RadDropDownList();
            ddlSecondoFiltro.Name = _cmd.Name + "_A";
            ddlSecondoFiltro.Location = new System.Drawing.Point(_cmd.Location.X + 232, _cmd.Location.Y);
            ddlSecondoFiltro.Width = iWidthFilterA;
            ddlSecondoFiltro.Visible = false;
            // TextBox per il secondo filtro
            VELTADEX_RadDateTimePicker txtSecondoFiltro = new VELTADEX_RadDateTimePicker();
            txtSecondoFiltro.Name = _cmd.Name + "_TxtA";
            txtSecondoFiltro.Width = iWidthFilter;
            txtSecondoFiltro.Location = new System.Drawing.Point(ddlSecondoFiltro.Location.X + 52, _cmd.Location.Y);
            txtSecondoFiltro.Visible = false;
            // Se i controlli esistono già, ne gestisco la visibilità
            if (panel1.Controls[ddlSecondoFiltro.Name] != null)
            {
                if (_cmd.SelectedText.ToString() == Msg_Da)
                {
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = true;
                    panel1.Controls[txtSecondoFiltro.Name].Visible = true;
                }
                else
                {
                    if (_cmd.SelectedText == "")
                    {
                        // Instead of clearing, an empty selection resets the main date to today's
                        // short date string.
                        panel1.Controls[_nome_textbox].Text = DateTime.Now.ToShortDateString();
                    }
                    // Unlike the numeric variants, the hidden second date keeps its value.
                    panel1.Controls[txtSecondoFiltro.Name].Visible = false;
                    panel1.Controls[ddlSecondoFiltro.Name].Visible = false;
                }

                if (paramRicercaAutomatica)
                {
                    this.Ricerca();
                }
            }
            // Se non esistono li creo e visualizzo quella relativa alla dropdown selezionata
            else
            {
                this.CaricaComboA(ddlSecondoFiltro);
                panel1.Controls.Add(ddlSecondoFiltro);
                panel1.Controls.Add(txtSecondoFiltro);
            }
        }

        #endregion

        /// <summary>
        /// Disposes the designer components container only on an explicit dispose, then lets the
        /// base form release the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion
    }
}

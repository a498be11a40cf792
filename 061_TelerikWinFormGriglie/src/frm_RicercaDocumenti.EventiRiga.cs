/*
 * Handles events raised by the controls of each row in the form's dynamic search filter. Each
 * handler returns at once while bAttivaEventi is false. Otherwise it finds the row's
 * ClsRicercaDettaglio, or its progressive number, from the sender control through GetRigaFiltro,
 * GetProgressivo or GetCtl. It updates that row model and calls VisualizzaRiga to redraw the row.
 * Choosing a row type is checked in two steps: the Changing event can cancel a second category
 * row, and the Changed event then stores the new type and redraws. Most handlers pass exceptions
 * to ClsException.GestException with their own name instead of letting them escape.
 */
using System;
using System.Windows.Forms;


using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.GridView;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFiles;
using Lanveren.BusinessObject.GestoreFramework;

using Telerik.WinControls.Layouts;
using Telerik.WinControls.Data;
using System.Linq;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaDocumenti : VELTADEX_RadForm
    {
        /// <summary>
        /// Sort direction values; no handler below uses them.
        /// </summary>
        public enum eSortDirection
        {
            Asc,
            Desc
        }

        /// <summary>
        /// Impedisce che più righe del filtro siano di tipo categoria
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ddlRicercaRiga1_SelectedIndexChanging(object sender, Telerik.WinControls.UI.Data.PositionChangingCancelEventArgs e)
        {
            try
            {
                if (!bAttivaEventi)
                    return;

                //Controllo su tipo categoria
                RadDropDownList c = (RadDropDownList)sender;
                // Reads the value of the item about to be selected; a null item value makes
                // ToString throw, which the catch below reports.
                string tipoOR = c.Items[e.Position].Value.ToString();

                // Only one filter row may have type "C". For example, if row 1 already has Tipo
                // "C" and the user picks "C" on row 2, then ctlX is 2, row 1 matches with
                // IdProgressivo 1 ≠ 2, an error is shown and the change is cancelled. A row that
                // already has "C" is skipped by the IdProgressivo check.
                if (tipoOR == "C")
                {
                    int ctlX = GetProgressivo(c);
                    foreach (ClsRicercaDettaglio curRiga in filtro)
                    {
                        if (curRiga.Tipo == "C" && curRiga.IdProgressivo != ctlX)
                        {
                            ClsException.GestException(enumErrore.NO_SAME_TIPO_FILTRO_ELEM, enumErrorType.ERRORE);
                            e.Cancel = true;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlRicercaRiga1_SelectedIndexChanging");
            }
        }
        /// <summary>
        /// Shows the second value box and the second operator only when the chosen operator is
        /// "da", compared without case; it hides them for any other value, including null.
        /// </summary>
        private void ddlPrimoOperatore1_SelectedValueChanged(object sender, EventArgs e)
        {
            try{
                if (!bAttivaEventi)
                    return;

                Control ctlX = GetCtl((Control)sender, CTL_TXT_SECONDOVALORE);
                Control ctlOp = GetCtl((Control)sender, CTL_DDL_OPERATORE_SECONDO);

                // If either control is missing for this row, the handler changes nothing.
                if (ctlX == null || ctlOp == null) return;

                // Hiding both first ensures any value other than "da" leaves them hidden.
                ctlX.Visible = false;
                ctlOp.Visible = false;

                RadDropDownList c = (RadDropDownList)sender;
                if (c.SelectedValue != null && c.SelectedValue.ToString().ToLower() == "da")
                {
                    ctlX.Visible = true;
                    ctlOp.Visible = true;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlPrimoOperatore1_SelectedValueChanged");
            }
        }

        /// <summary>
        /// Unlike the other handlers, this one has no try/catch, so errors from the lookup, the
        /// dialog or the category query reach the caller.
        /// </summary>
        private void btnCategorie1_Click(object sender, EventArgs e)
        {
            if (!bAttivaEventi) return;

            //Scopro quale sia la riga corrente
            ClsRicercaDettaglio c = GetRigaFiltro((Control)sender);

            //Visualizza la form filtro categorie
            frmRicercaEsteseCategorie f = new frmRicercaEsteseCategorie(c.ElencoCategorie);
            // Blocks until the dialog closes; the form's sElencoCategorie is then read as the list
            // to keep.
            f.ShowDialog();

            //Se ho salvato memorizzo i codici
            if (c.ElencoCategorie != f.sElencoCategorie)
            {
                // The string comparison is by value, so the row and its list view are updated only
                // when the semicolon-separated code list has changed.
                c.ElencoCategorie = f.sElencoCategorie;

                // Splits the stored codes on ';', so a list "A;B" gives two codes.
                string[] arrCodiciCategorie = c.ElencoCategorie.Split(';').ToArray();
                RadListView lvCat = new RadListView();
                // Each row's category list view is found by name: CTL_LV_CATEGORIE followed by the
                // row's IdProgressivo.
                lvCat = ((RadListView)radPanel3.Controls[CTL_LV_CATEGORIE + c.IdProgressivo.ToString()]);

                TestaCategoria_Collection lstCat = TestaCategoria.GetCategorieTestataInLista(arrCodiciCategorie);
                // If the query returns null, the list view keeps its previous items.
                if (lstCat != null)
                {
                    lvCat.DataSource = lstCat;
                    lvCat.DisplayMember = "Descrizione";
                    lvCat.ValueMember = "Codice";
                    // Copies the horizontal scroll setting from the lvCategorie template list
                    // view.
                    lvCat.HorizontalScrollState = lvCategorie.HorizontalScrollState;
                }
            }
            // A form shown with ShowDialog is not disposed when it closes, so it is disposed here,
            // after sElencoCategorie has been read.
            f.Dispose();
        }
        private void ddlCampoSistema1_SelectedValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (!bAttivaEventi) return;

                //Scopro quale sia la riga corrente
                ClsRicercaDettaglio curRiga = GetRigaFiltro((Control)sender);
                // A new system field makes the earlier values and operator meaningless, so they
                // are cleared before the row is redrawn without any change of type.
                curRiga.NomeCampoSistema = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).NewValue.ToString();
                curRiga.ValoreRicerca1 = "";
                curRiga.ValoreRicerca2 = "";
                curRiga.Operatore = "";

                VisualizzaRiga(curRiga, false, false, -1);

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlCampoSistema1_SelectedValueChanged");
            }
        }
        private void ddlMetadato1_SelectedValueChanged(object sender, EventArgs e)
        {
            try{
                if (!bAttivaEventi) return;

                //Scopro quale sia la riga corrente
                ClsRicercaDettaglio curRiga = GetRigaFiltro((Control)sender);
                // Same reset as for a system field, applied when the metadata field changes.
                curRiga.NomeMetadato = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).NewValue.ToString();
                curRiga.ValoreRicerca1 = "";
                curRiga.ValoreRicerca2 = "";
                curRiga.Operatore = "";

                VisualizzaRiga(curRiga, false, false, -1);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlMetadato1_SelectedValueChanged");
            }
        }
        private void ddlRicercaRiga1_SelectedValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (!bAttivaEventi)
                    return;

                string newValue = null, oldValue = null;

                if (((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).NewValue != null)
                    newValue = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).NewValue.ToString();

                if (((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).OldValue != null)
                    oldValue = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).OldValue.ToString();

                // Nothing happens when either value is null or empty, as when the list is first
                // filled, or when the value did not change.
                if (string.IsNullOrEmpty(newValue) || string.IsNullOrEmpty(oldValue))
                    return;

                if (newValue == oldValue)
                    return;

                RadDropDownList c = (RadDropDownList)sender;

                //Prendo riga filtro corrente
                ClsRicercaDettaglio curRiga = GetRigaFiltro((Control)sender);

                //Devo visualizzare la pulsantiera dei filtri categoria?
                curRiga.Tipo = newValue;

                // bPrec and bCorr tell VisualizzaRiga whether the row is leaving or entering the
                // category type "C", so it can update the category controls. The dropdown's Y
                // position shows where the row sits on the panel.
                bool bPrec = false;
                if (oldValue == "C") bPrec = true;

                bool bCorr = false;
                if (newValue == "C") bCorr = true;


                VisualizzaRiga(curRiga, bPrec, bCorr, c.Location.Y);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ddlRicercaRiga1_SelectedValueChanged");
            }
        }
        /// <summary>
        /// Disposes the designer's components container, when there is one, before the base form
        /// releases its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}

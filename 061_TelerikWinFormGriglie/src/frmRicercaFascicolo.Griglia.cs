/*
 * Loads fascicolo header records that match the search filters into the results grid, ticks those
 * already linked to the calling document or document list, and hides every column the form has no
 * label for. BindGridview is the only code here that sets the grid's data source, and
 * SelezionaFascicoli later reads the selected rows back as codes into Fascicoli. setDataTimer puts
 * today's date into the four date pickers with bAttivaRicerca cleared, and Textmsk_Validating
 * keeps a masked box from losing focus until its value parses as an int.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities.Utility;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaFascicolo : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region METODI PRIVATI

        /// <summary>
        /// Fetches the collection with the given filters, list and operator, marks the associated
        /// rows, binds them, and then prunes and locks columns depending on whether an association
        /// context exists.
        /// </summary>
        void BindGridview(List<ClsFiltroGenerico> filtriImpostati, string elencoFascicoli, string Operatore)
        {
            try
            {
                int top = 0;
                // If txtTop is empty or not a whole number, TryParse leaves top at 0, and that
                // value is passed on as is.
                int.TryParse(txtTop.Text, out top);
                TestaFascicolo_Collection tc = TestaFascicolo.GetCollectionFilter(filtriImpostati, elencoFascicoli, Operatore, top);

                // docChiamante wins over listaDocumenti, and FascicoliAss is used only when the
                // list has at least one element; otherwise cc stays null and no row is marked.
                CorpoFascicoli_Collection cc = null;
                if (docChiamante != null)
                {
                    cc = docChiamante.Fascicolo;
                }
                else if (listaDocumenti != null && listaDocumenti.Count > 0)
                {
                    cc = FascicoliAss;
                }

                if (cc != null)
                {
                    foreach (CorpoFascicolo item in cc)
                    {
                        // A failure on one association is swallowed so the loop goes on with the
                        // remaining items.
                        try
                        {
                            // Find returns the first header whose Codice equals the linked code,
                            // or null when the code is not among the results.
                            var ff = tc.Find(x => x.Codice == item.CodFascicolo);
                            if (ff != null) ff.Associato = true;
                        }
                        catch
                        {

                        }
                    }
                }



                grdRisultati.DataSource = tc;
                bool vis = true;
                // This is the same condition that left cc null above: no caller document and no
                // non-empty list, so the Associato column is dropped and editing stays off.
                if (docChiamante == null)
                {
                    if (listaDocumenti == null) { grdRisultati.Columns.Remove("Associato"); vis = false; }
                    else if (listaDocumenti.Count == 0) { vis = false; grdRisultati.Columns.Remove("Associato"); }
                }

                // Editing is enabled, but the loop first sets every column read-only, and only
                // then is Associato reopened; reversing the order would lock the checkbox too,
                // leaving no editable cell.
                if (vis)
                {
                    grdRisultati.AllowEditRow = true;
                    for (int i = 0; i < grdRisultati.Columns.Count; i++)
                    {
                        grdRisultati.Columns[i].ReadOnly = true;
                    }
                    grdRisultati.Columns["Associato"].ReadOnly = false;
                }

                // CodiceDitta is removed whenever it is present, regardless of context.
                if (grdRisultati.Columns.Contains("CodiceDitta"))
                {
                    grdRisultati.Columns.Remove("CodiceDitta");
                }
                // Each optional column is removed only when its label field is null and the column
                // is present; for example, a null lblAlfa1 with an Alfa1 column drops Alfa1, while
                // a non-null lblAlfa1 keeps it.
                if (lblAlfa1 == null && grdRisultati.Columns["Alfa1"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa1");
                }
                if (lblAlfa2 == null && grdRisultati.Columns["Alfa2"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa2");
                }

                if (lblAlfa3 == null && grdRisultati.Columns["Alfa3"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa3");
                }

                if (lblAlfa4 == null && grdRisultati.Columns["Alfa4"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa4");
                }

                if (lblAlfa5 == null && grdRisultati.Columns["Alfa5"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa5");
                }

                if (lblAlfa6 == null && grdRisultati.Columns["Alfa6"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa6");
                }

                if (lblAlfa7 == null && grdRisultati.Columns["Alfa7"] != null)
                {
                    grdRisultati.Columns.Remove("Alfa7");
                }

                // The same rule applies to Int1 through Int7, keyed on the lblmskInt fields.
                if (lblmskInt1 == null && grdRisultati.Columns["Int1"] != null)
                {
                    grdRisultati.Columns.Remove("Int1");
                }
                if (lblmskInt2 == null && grdRisultati.Columns["Int2"] != null)
                {
                    grdRisultati.Columns.Remove("Int2");
                }
                if (lblmskInt3 == null && grdRisultati.Columns["Int3"] != null)
                {
                    grdRisultati.Columns.Remove("Int3");
                }
                if (lblmskInt4 == null && grdRisultati.Columns["Int4"] != null)
                {
                    grdRisultati.Columns.Remove("Int4");
                }
                if (lblmskInt5 == null && grdRisultati.Columns["Int5"] != null)
                {
                    grdRisultati.Columns.Remove("Int5");
                }
                if (lblmskInt6 == null && grdRisultati.Columns["Int6"] != null)
                {
                    grdRisultati.Columns.Remove("Int6");
                }
                if (lblmskInt7 == null && grdRisultati.Columns["Int7"] != null)
                {
                    grdRisultati.Columns.Remove("Int7");
                }



                // The Decimal1 through Decimal7 columns follow the lblmskDecimal fields.
                if (lblmskDecimal1 == null && grdRisultati.Columns["Decimal1"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal1");
                }
                if (lblmskDecimal2 == null && grdRisultati.Columns["Decimal2"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal2");
                }
                if (lblmskDecimal3 == null && grdRisultati.Columns["Decimal3"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal3");
                }
                if (lblmskDecimal4 == null && grdRisultati.Columns["Decimal4"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal4");
                }
                if (lblmskDecimal5 == null && grdRisultati.Columns["Decimal5"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal5");
                }
                if (lblmskDecimal6 == null && grdRisultati.Columns["Decimal6"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal6");
                }
                if (lblmskDecimal7 == null && grdRisultati.Columns["Decimal7"] != null)
                {
                    grdRisultati.Columns.Remove("Decimal7");
                }

                // Only five DateTime columns are checked, each against its lblDateTime field.
                if (lblDateTime1 == null && grdRisultati.Columns["DateTime1"] != null)
                {
                    grdRisultati.Columns.Remove("DateTime1");
                }
                if (lblDateTime2 == null && grdRisultati.Columns["DateTime2"] != null)
                {
                    grdRisultati.Columns.Remove("DateTime2");
                }
                if (lblDateTime3 == null && grdRisultati.Columns["DateTime3"] != null)
                {
                    grdRisultati.Columns.Remove("DateTime3");
                }
                if (lblDateTime4 == null && grdRisultati.Columns["DateTime4"] != null)
                {
                    grdRisultati.Columns.Remove("DateTime4");
                }
                if (lblDateTime5 == null && grdRisultati.Columns["DateTime5"] != null)
                {
                    grdRisultati.Columns.Remove("DateTime5");
                }






                // Repaints the grid after the data source and column changes.
                grdRisultati.Refresh();
            }
            catch { }
        }

        /// <summary>
        /// Appends to Fascicoli without clearing it first, so calling this twice adds the same
        /// codes again.
        /// </summary>
        void SelezionaFascicoli()
        {
            foreach (var item in grdRisultati.SelectedRows)
            {
                // Each selected row's DataBoundItem is cast to TestaFascicolo, which holds because
                // the grid is bound to a TestaFascicolo_Collection in BindGridview.
                Fascicoli.Add(((TestaFascicolo)item.DataBoundItem).Codice.Value);
            }
        }
        #endregion

        #region EVENTI

        private void setDataTimer()
        {
            // bAttivaRicerca is false while the four date texts change and is set back to true
            // afterwards.
            bAttivaRicerca = false;
            dtDataApertura.Text = DateTime.Now.ToShortDateString();
            dtDataApertura2.Text = DateTime.Now.ToShortDateString();
            dtDataChiusura.Text = DateTime.Now.ToShortDateString();
            dtDataChiusura2.Text = DateTime.Now.ToShortDateString();
            bAttivaRicerca = true;
        }

        private void Textmsk_Validating(object sender, CancelEventArgs e)
        {
            /* CANCEL = TRUE -> L'EVENTO NON viene eseguito e quindi annullato */
            /* CANCEL = FALSE -> L'EVENTO viene eseguito e quindi non annullato */
            if (sender != null)
            {
                int nuovo = -1;

                // The box's Value is turned into a string and parsed; "12" passes, while an empty
                // value or "12,5" fails and sets Cancel, which keeps focus in the box.
                if (int.TryParse((sender as RadMaskedEditBox).Value.ToString(), out nuovo) && nuovo >= int.MinValue && nuovo <= int.MaxValue)
                {
                    e.Cancel = false;
                }
                else { e.Cancel = true; }
            }
        }



        #endregion
    }
}

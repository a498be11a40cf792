/*
 * Collects the inputs of the fascicolo search form into a list of ClsFiltroGenerico conditions,
 * then passes them to BindGridview together with an optional document constraint, and BindGridview
 * fills grdRisultati. Ricerca always starts with a company-code condition. It then appends one
 * condition for each filled field: the fixed text fields, two checkboxes, two date fields with
 * optional ranges, and up to seven each of the Alfa, Int and Float fields and five DateTime
 * fields, each used only when its label field is not null. Every condition carries a name, an
 * operator taken from its dropdown, a string value and a type from Tipo.GetTipoGenericByLettera.
 * After the document filter and the saved grid layout are prepared, the grid is bound and two text
 * boxes show the row counts.
 */
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using Lanveren.BusinessObject.Utilities.Utility;

using Telerik.WinControls.Enumerations;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie {
    public partial class frmRicercaFascicolo : VELTADEX_RadForm {
        /// <summary>
        /// Builds the filter list in a fixed order: the company code first, then each field that
        /// has input, in the order of the blocks below, and BindGridview receives the list in that
        /// order. Every value is a string: text as typed, numbers through ToString, dates through
        /// ToShortDateString. Number and date text therefore follows the current culture unless it
        /// is converted, as the Float blocks do.
        /// </summary>
        void Ricerca() {
            // Returns before any filter is built, so while the flag is false the grid and both
            // counters keep whatever the previous search left in them.
            if (!bAttivaRicerca) return;
            // The list is shared by every block below, and each block adds at most one condition,
            // so when only the company code applies the list holds a single entry.
            List<ClsFiltroGenerico> llstFiltri = new List<ClsFiltroGenerico>();
            ClsFiltroGenerico itemFiltroGen = new ClsFiltroGenerico();

            // The company condition is added unconditionally with a fixed '=' operator, so every
            // search is limited to ClsFramework.CodiceDitta whatever else the user fills in.
            itemFiltroGen.NomeFiltro = "CodiceDitta";
            // The type letter follows the field family throughout: A for the text, checkbox and
            // Alfa conditions, D for all dates, N for the Int fields and V for the Float fields.
            itemFiltroGen.Tipo = Tipo.GetTipoGenericByLettera("A");
            itemFiltroGen.Operatore = "=";
            itemFiltroGen.Valore = ClsFramework.CodiceDitta;
            llstFiltri.Add(itemFiltroGen);

            // A text field counts as filled only if it holds something other than white space. The
            // value sent is the untrimmed Text, so leading and trailing spaces reach the filter
            // unchanged. The operator is the dropdown's SelectedValue turned into a string, so an
            // item must be selected there, because ToString on a null SelectedValue throws.
            if (this.txtFascicolo.Text.Trim() != string.Empty) {
                ClsFiltroGenerico itemFiltroGen1 = new ClsFiltroGenerico();
                itemFiltroGen1.NomeFiltro = "Descrizione";
                itemFiltroGen1.Operatore = this.ddlFascicolo1.SelectedValue.ToString();
                itemFiltroGen1.Tipo = Tipo.GetTipoGenericByLettera("A");
                itemFiltroGen1.Valore = this.txtFascicolo.Text;
                llstFiltri.Add(itemFiltroGen1);
            }
            // Same rule as the Descrizione block, with txtNote paired with ddlNote.
            if (this.txtNote.Text.Trim() != string.Empty) {
                ClsFiltroGenerico itemFiltroGen11 = new ClsFiltroGenerico();
                itemFiltroGen11.NomeFiltro = "Note";
                itemFiltroGen11.Operatore = this.ddlNote.SelectedValue.ToString();
                itemFiltroGen11.Valore = this.txtNote.Text;
                itemFiltroGen11.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen11);
            }
            // Riferimento1 to Riferimento3 each follow the same rule with their own text box and
            // dropdown. An empty field adds nothing, so the filled fields never depend on one
            // another and any combination of them can be active.
            if (this.txtRiferimento1.Text.Trim() != string.Empty) {
                ClsFiltroGenerico itemFiltroGen2 = new ClsFiltroGenerico();
                itemFiltroGen2.NomeFiltro = "Riferimento1";
                itemFiltroGen2.Operatore = this.ddlRiferimento1.SelectedValue.ToString();
                itemFiltroGen2.Valore = this.txtRiferimento1.Text;
                itemFiltroGen2.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen2);
            }
            if (this.txtRiferimento2.Text.Trim() != string.Empty) {
                ClsFiltroGenerico itemFiltroGen3 = new ClsFiltroGenerico();
                itemFiltroGen3.NomeFiltro = "Riferimento2";
                itemFiltroGen3.Operatore = this.ddlRiferimento2.SelectedValue.ToString();
                itemFiltroGen3.Valore = this.txtRiferimento2.Text;
                itemFiltroGen3.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen3);
            }
            if (this.txtRiferimento3.Text.Trim() != string.Empty) {
                ClsFiltroGenerico itemFiltroGen4 = new ClsFiltroGenerico();
                itemFiltroGen4.NomeFiltro = "Riferimento3";
                itemFiltroGen4.Operatore = this.ddlRiferimento3.SelectedValue.ToString();
                itemFiltroGen4.Valore = this.txtRiferimento3.Text;
                itemFiltroGen4.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen4);
            }
            // Checkbox filters offer no operator choice. When checked they add Blocco = "S". When
            // unchecked no condition is added at all, so an unchecked box means any value rather
            // than a match on values other than "S".
            if (chkBloccato.Checked) {
                ClsFiltroGenerico itemFiltroGen5 = new ClsFiltroGenerico();
                itemFiltroGen5.NomeFiltro = "Blocco";
                itemFiltroGen5.Operatore = "=";
                itemFiltroGen5.Valore = "S";
                itemFiltroGen5.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen5);
            }

            // Works like the Blocco checkbox, for the Completo column.
            if (chkCompleto.Checked) {
                ClsFiltroGenerico itemFiltroGen10 = new ClsFiltroGenerico();
                itemFiltroGen10.NomeFiltro = "Completo";
                itemFiltroGen10.Operatore = "=";
                itemFiltroGen10.Valore = "S";
                itemFiltroGen10.Tipo = Tipo.GetTipoGenericByLettera("A");
                llstFiltri.Add(itemFiltroGen10);
            }
            // Date filters are switched on by the operator dropdown's text, not by the picker,
            // because the picker's Value is a DateTime and so always holds some date. With an
            // operator chosen and the range dropdown hidden or empty, one condition is sent:
            // DataApertura, the chosen operator, and the picker's short date.
            if (ddlDataApertura.Text != string.Empty) {
                ClsFiltroGenerico itemFiltroGen6 = new ClsFiltroGenerico();
                itemFiltroGen6.NomeFiltro = "DataApertura";
                itemFiltroGen6.Operatore = this.ddlDataApertura.SelectedValue.ToString();
                itemFiltroGen6.Tipo = Tipo.GetTipoGenericByLettera("D");
                // ToShortDateString formats with the current culture, so the date text follows the
                // machine's short date pattern and any time part held by the picker is dropped.
                itemFiltroGen6.Valore = this.dtDataApertura.Value.ToShortDateString();
                // The range applies only when the second dropdown is both visible and non-empty.
                // Its selected value itself is never read; only whether it has text matters.
                if (ddlDataAperturaA.Visible && ddlDataAperturaA.Text != string.Empty) {
                    itemFiltroGen6.Valore2 = this.dtDataApertura2.Value.ToShortDateString();
                    // BETWEEN is assigned after the dropdown's operator has been read, so an
                    // active range always replaces the single-value operator the user picked. For
                    // example, pickers set to the first and the last day of a month give
                    // DataApertura BETWEEN those two short dates.
                    itemFiltroGen6.Operatore = "BETWEEN";
                }
                llstFiltri.Add(itemFiltroGen6);

            }
            // Mirrors the DataApertura block for DataChiusura, using ddlDataChiusuraA and
            // dtDataChiusura2 for the range.
            if (ddlDataChiusura.Text != string.Empty) {
                ClsFiltroGenerico itemFiltroGen7 = new ClsFiltroGenerico();
                itemFiltroGen7.NomeFiltro = "DataChiusura";
                itemFiltroGen7.Operatore = this.ddlDataChiusura.SelectedValue.ToString();
                itemFiltroGen7.Tipo = Tipo.GetTipoGenericByLettera("D");
                itemFiltroGen7.Valore = this.dtDataChiusura.Value.ToShortDateString();
                if (ddlDataChiusuraA.Visible && ddlDataChiusuraA.Text != string.Empty) {
                    itemFiltroGen7.Valore2 = this.dtDataChiusura2.Value.ToShortDateString();
                    itemFiltroGen7.Operatore = "BETWEEN";
                }
                llstFiltri.Add(itemFiltroGen7);
            }

            // The Alfa fields are optional. Each block checks its label field for null before it
            // touches the matching text box and dropdown, so only fields whose label is set can
            // contribute. Beyond that, the rule is the same as for the fixed text fields:
            // non-blank text, operator from the dropdown, untrimmed text as the value.
            if (lblAlfa1 != null) {
                if (this.textAlfa1.Text.Trim()!= string.Empty)                {
                    ClsFiltroGenerico itemFiltroGen10 = new ClsFiltroGenerico();
                    itemFiltroGen10.NomeFiltro = "Alfa1";
                    itemFiltroGen10.Operatore = this.dropAlfa1.SelectedValue.ToString();
                    itemFiltroGen10.Valore = this.textAlfa1.Text;
                    itemFiltroGen10.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen10);
                }

            }

            if (lblAlfa2 != null) {
                // Same as Alfa1. The Alfa3 to Alfa7 blocks repeat it, each with its own label,
                // text box and dropdown.
                if (this.textAlfa2.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen11 = new ClsFiltroGenerico();
                    itemFiltroGen11.NomeFiltro = "Alfa2";
                    itemFiltroGen11.Operatore = this.dropAlfa2.SelectedValue.ToString();
                    itemFiltroGen11.Valore = this.textAlfa2.Text;
                    itemFiltroGen11.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen11);
                }

            }

            if (lblAlfa3 != null) {
                if (this.textAlfa3.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen12 = new ClsFiltroGenerico();
                    itemFiltroGen12.NomeFiltro = "Alfa3";
                    itemFiltroGen12.Operatore = this.dropAlfa3.SelectedValue.ToString();
                    itemFiltroGen12.Valore = this.textAlfa3.Text;
                    itemFiltroGen12.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen12);
                }

            }

            if (lblAlfa4 != null) {
                if (this.textAlfa4.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen13 = new ClsFiltroGenerico();
                    itemFiltroGen13.NomeFiltro = "Alfa4";
                    itemFiltroGen13.Operatore = this.dropAlfa4.SelectedValue.ToString();
                    itemFiltroGen13.Valore = this.textAlfa4.Text;
                    itemFiltroGen13.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen13);
                }

            }

            if (lblAlfa5 != null) {
                if (this.textAlfa5.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen14 = new ClsFiltroGenerico();
                    itemFiltroGen14.NomeFiltro = "Alfa5";
                    itemFiltroGen14.Operatore = this.dropAlfa5.SelectedValue.ToString();
                    itemFiltroGen14.Valore = this.textAlfa5.Text;
                    itemFiltroGen14.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen14);
                }

            }

            if (lblAlfa6 != null) {
                if (this.textAlfa6.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen15 = new ClsFiltroGenerico();
                    itemFiltroGen15.NomeFiltro = "Alfa6";
                    itemFiltroGen15.Operatore = this.dropAlfa6.SelectedValue.ToString();
                    itemFiltroGen15.Valore = this.textAlfa6.Text;
                    itemFiltroGen15.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen15);
                }

            }

            if (lblAlfa7 != null) {
                if (this.textAlfa7.Text.Trim() != string.Empty)
                {
                    ClsFiltroGenerico itemFiltroGen99 = new ClsFiltroGenerico();
                    itemFiltroGen99.NomeFiltro = "Alfa7";
                    itemFiltroGen99.Operatore = this.dropAlfa7.SelectedValue.ToString();
                    itemFiltroGen99.Valore = this.textAlfa7.Text;
                    itemFiltroGen99.Tipo = Tipo.GetTipoGenericByLettera("A");
                    llstFiltri.Add(itemFiltroGen99);
                }
            }


            // Integer fields are switched on by the operator dropdown's text rather than by the
            // masked box, so an operator chosen over an untouched box still sends whatever Value
            // the box holds. The range controls are looked up by name in panel1.Controls:
            // dropInt1_A acts as the switch and dropInt1_TxtA holds the upper bound. Those names
            // must match the controls in panel1 exactly, because a name that is not found gives
            // null, and reading Visible on null throws.
            if (lblmskInt1 != null) {
                if (this.dropInt1.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen20 = new ClsFiltroGenerico();
                    itemFiltroGen20.NomeFiltro = "Int1";
                    itemFiltroGen20.Operatore = this.dropInt1.SelectedValue.ToString();
                    itemFiltroGen20.Valore = this.textmskInt1.Value.ToString();
                    itemFiltroGen20.Tipo = Tipo.GetTipoGenericByLettera("N");
                    // The upper-bound control is cast with as, so it must be a RadMaskedEditBox
                    // for its Value to be read. With the range active the operator becomes
                    // BETWEEN; for example, boxes holding 10 and 20 give Int1 BETWEEN 10 and 20.
                    if (panel1.Controls["dropInt1_A"].Visible && panel1.Controls["dropInt1_A"].Text != string.Empty) {
                        itemFiltroGen20.Valore2 = (((panel1.Controls["dropInt1_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen20.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen20);

                }
            }

            // Same as Int1, with control names built on Int2. The Int3 to Int7 blocks follow the
            // same naming, dropIntN_A for the switch and dropIntN_TxtA for the upper bound.
            if (lblmskInt2 != null) {
                if (this.dropInt2.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen21 = new ClsFiltroGenerico();
                    itemFiltroGen21.NomeFiltro = "Int2";
                    itemFiltroGen21.Operatore = this.dropInt2.SelectedValue.ToString();
                    itemFiltroGen21.Valore = this.textmskInt2.Value.ToString();
                    itemFiltroGen21.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt2_A"].Visible && panel1.Controls["dropInt2_A"].Text != string.Empty) {
                        itemFiltroGen21.Valore2 = (((panel1.Controls["dropInt2_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen21.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen21);
                }
            }

            if (lblmskInt3 != null) {
                if (this.dropInt3.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen22 = new ClsFiltroGenerico();
                    itemFiltroGen22.NomeFiltro = "Int3";
                    itemFiltroGen22.Operatore = this.dropInt3.SelectedValue.ToString();
                    itemFiltroGen22.Valore = this.textmskInt3.Value.ToString();
                    itemFiltroGen22.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt3_A"].Visible && panel1.Controls["dropInt3_A"].Text != string.Empty) {
                        itemFiltroGen22.Valore2 = (((panel1.Controls["dropInt3_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen22.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen22);
                }
            }

            if (lblmskInt4 != null) {
                if (this.dropInt4.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen23 = new ClsFiltroGenerico();
                    itemFiltroGen23.NomeFiltro = "Int4";
                    itemFiltroGen23.Operatore = this.dropInt4.SelectedValue.ToString();
                    itemFiltroGen23.Valore = this.textmskInt4.Value.ToString();
                    itemFiltroGen23.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt4_A"].Visible && panel1.Controls["dropInt4_A"].Text != string.Empty) {
                        itemFiltroGen23.Valore2 = (((panel1.Controls["dropInt4_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen23.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen23);
                }
            }

            if (lblmskInt5 != null) {
                if (this.dropInt5.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen24 = new ClsFiltroGenerico();
                    itemFiltroGen24.NomeFiltro = "Int5";
                    itemFiltroGen24.Operatore = this.dropInt5.SelectedValue.ToString();
                    itemFiltroGen24.Valore = this.textmskInt5.Value.ToString();
                    itemFiltroGen24.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt5_A"].Visible && panel1.Controls["dropInt5_A"].Text != string.Empty) {
                        itemFiltroGen24.Valore2 = (((panel1.Controls["dropInt5_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen24.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen24);
                }
            }

            if (lblmskInt6 != null) {
                if (this.dropInt6.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen25 = new ClsFiltroGenerico();
                    itemFiltroGen25.NomeFiltro = "Int6";
                    itemFiltroGen25.Operatore = this.dropInt6.SelectedValue.ToString();
                    itemFiltroGen25.Valore = this.textmskInt6.Value.ToString();
                    itemFiltroGen25.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt6_A"].Visible && panel1.Controls["dropInt6_A"].Text != string.Empty) {
                        itemFiltroGen25.Valore2 = (((panel1.Controls["dropInt6_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen25.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen25);
                }
            }

            if (lblmskInt7 != null) {
                if (this.dropInt7.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen99 = new ClsFiltroGenerico();
                    itemFiltroGen99.NomeFiltro = "Int7";
                    itemFiltroGen99.Operatore = this.dropInt7.SelectedValue.ToString();
                    itemFiltroGen99.Valore = this.textmskInt7.Value.ToString();
                    itemFiltroGen99.Tipo = Tipo.GetTipoGenericByLettera("N");
                    if (panel1.Controls["dropInt7_A"].Visible && panel1.Controls["dropInt7_A"].Text != string.Empty) {
                        itemFiltroGen99.Valore2 = (((panel1.Controls["dropInt7_TxtA"] as RadMaskedEditBox).Value)).ToString();
                        itemFiltroGen99.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen99);
                }
            }


            // Decimal fields use the letter V, and their values pass through Replace, which turns
            // every comma into a dot. Under a culture whose decimal separator is a comma, 12.5
            // prints as "12,5" and is sent as "12.5". The upper bound read from dropDecimal1_TxtA
            // is converted the same way, so both bounds of a BETWEEN use the dot.
            if (lblmskDecimal1 != null) {
                if (this.dropDecimal1.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen30 = new ClsFiltroGenerico();
                    itemFiltroGen30.NomeFiltro = "Float1";
                    itemFiltroGen30.Operatore = this.dropDecimal1.SelectedValue.ToString();
                  
                    itemFiltroGen30.Valore = this.textmskDecimal1.Value.ToString().Replace(",",".");
                
                    itemFiltroGen30.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal1_A"].Visible && panel1.Controls["dropDecimal1_A"].Text != string.Empty) {
                        itemFiltroGen30.Valore2 = (((panel1.Controls["dropDecimal1_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen30.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen30);

                }
            }

            // Same as Float1 for the second decimal field. Float3 to Float7 repeat the pattern
            // with their own dropDecimalN_A and dropDecimalN_TxtA controls, each applying the same
            // comma-to-dot replacement.
            if (lblmskDecimal2 != null) {
                if (this.dropDecimal2.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen31 = new ClsFiltroGenerico();
                    itemFiltroGen31.NomeFiltro = "Float2";
                    itemFiltroGen31.Operatore = this.dropDecimal2.SelectedValue.ToString();
                  
                    itemFiltroGen31.Valore = this.textmskDecimal2.Value.ToString().Replace(",", ".");
               
                    itemFiltroGen31.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal2_A"].Visible && panel1.Controls["dropDecimal2_A"].Text != string.Empty) {
                        itemFiltroGen31.Valore2 = (((panel1.Controls["dropDecimal2_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen31.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen31);
                }
            }

            if (lblmskDecimal3 != null) {
                if (this.dropDecimal3.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen32 = new ClsFiltroGenerico();
                    itemFiltroGen32.NomeFiltro = "Float3";
                    itemFiltroGen32.Operatore = this.dropDecimal3.SelectedValue.ToString();
                   
                    itemFiltroGen32.Valore = this.textmskDecimal3.Value.ToString().Replace(",", ".");
               
                    itemFiltroGen32.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal3_A"].Visible && panel1.Controls["dropDecimal3_A"].Text != string.Empty) {
                        itemFiltroGen32.Valore2 = (((panel1.Controls["dropDecimal3_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen32.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen32);
                }
            }

            if (lblmskDecimal4 != null) {
                if (this.dropDecimal4.Text != string.Empty)      {
                    ClsFiltroGenerico itemFiltroGen33 = new ClsFiltroGenerico();
                    itemFiltroGen33.NomeFiltro = "Float4";
                    itemFiltroGen33.Operatore = this.dropDecimal4.SelectedValue.ToString();
                   
                    itemFiltroGen33.Valore = this.textmskDecimal4.Value.ToString().Replace(",", ".");
               
                    itemFiltroGen33.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal4_A"].Visible && panel1.Controls["dropDecimal4_A"].Text != string.Empty) {
                        itemFiltroGen33.Valore2 = (((panel1.Controls["dropDecimal4_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");

                        itemFiltroGen33.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen33);
                }
            }

            if (lblmskDecimal5 != null) {
                if (this.dropDecimal5.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen34 = new ClsFiltroGenerico();
                    itemFiltroGen34.NomeFiltro = "Float5";
                    itemFiltroGen34.Operatore = this.dropDecimal5.SelectedValue.ToString();
                    
                    itemFiltroGen34.Valore = this.textmskDecimal5.Value.ToString().Replace(",", ".");
                 
                    itemFiltroGen34.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal5_A"].Visible && panel1.Controls["dropDecimal5_A"].Text != string.Empty) {
                        itemFiltroGen34.Valore2 = (((panel1.Controls["dropDecimal5_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen34.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen34);
                }
            }

            if (lblmskDecimal6 != null) {
                if (this.dropDecimal6.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen35 = new ClsFiltroGenerico();
                    itemFiltroGen35.NomeFiltro = "Float6";
                    itemFiltroGen35.Operatore = this.dropDecimal6.SelectedValue.ToString();
                 
                    itemFiltroGen35.Valore = this.textmskDecimal6.Value.ToString().Replace(",", ".");
                   
                    itemFiltroGen35.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal6_A"].Visible && panel1.Controls["dropDecimal6_A"].Text != string.Empty) {
                        itemFiltroGen35.Valore2 = (((panel1.Controls["dropDecimal6_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen35.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen35);
                }
            }

            if (lblmskDecimal7 != null) {
                if (this.dropDecimal7.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen36 = new ClsFiltroGenerico();
                    itemFiltroGen36.NomeFiltro = "Float7";
                    itemFiltroGen36.Operatore = this.dropDecimal7.SelectedValue.ToString();
                  
                    itemFiltroGen36.Valore = this.textmskDecimal7.Value.ToString().Replace(",", ".");
                  
                    itemFiltroGen36.Tipo = Tipo.GetTipoGenericByLettera("V");
                    if (panel1.Controls["dropDecimal7_A"].Visible && panel1.Controls["dropDecimal7_A"].Text != string.Empty) {
                        itemFiltroGen36.Valore2 = (((panel1.Controls["dropDecimal7_TxtA"] as RadMaskedEditBox).Value)).ToString().Replace(",", ".");
                        itemFiltroGen36.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen36);
                }
            }


            // Custom date fields work like the fixed date filters. The operator dropdown's text
            // switches the condition on, the value is the picker's short date, and a visible,
            // non-empty dropDateTime1_A turns the condition into BETWEEN with the second picker as
            // the upper bound.
            if (lblDateTime1 != null) {
                if (this.dropDateTime1.Text != string.Empty) {
                    ClsFiltroGenerico itemFiltroGen40 = new ClsFiltroGenerico();
                    itemFiltroGen40.NomeFiltro = "DateTime1";
                    itemFiltroGen40.Operatore = this.dropDateTime1.SelectedValue.ToString();
                    // The first date control is read through a RadDateTimePicker cast. The
                    // second-bound control, found by name, is cast to VELTADEX_RadDateTimePicker
                    // instead. Each control must have the matching type for its cast to give a
                    // value.
                    itemFiltroGen40.Valore = (this.textDateTime1 as RadDateTimePicker).Value.ToShortDateString();
                    itemFiltroGen40.Tipo = Tipo.GetTipoGenericByLettera("D");
                    if (panel1.Controls["dropDateTime1_A"].Visible && panel1.Controls["dropDateTime1_A"].Text != string.Empty) {
                        itemFiltroGen40.Valore2 = ((panel1.Controls["dropDateTime1_TxtA"] as VELTADEX_RadDateTimePicker)).Value.ToShortDateString();
                        itemFiltroGen40.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen40);
                }
            }

            // Same as DateTime1. DateTime3 to DateTime5 follow with their own label, dropdown,
            // picker and named range controls, and the custom date fields stop at five.
            if (lblDateTime2 != null) {
                if (this.dropDateTime2.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen41 = new ClsFiltroGenerico();
                    itemFiltroGen41.NomeFiltro = "DateTime2";
                    itemFiltroGen41.Operatore = this.dropDateTime2.SelectedValue.ToString();
                    itemFiltroGen41.Valore = (this.textDateTime2 as RadDateTimePicker).Value.ToShortDateString();
                    itemFiltroGen41.Tipo = Tipo.GetTipoGenericByLettera("D");
                    if (panel1.Controls["dropDateTime2_A"].Visible && panel1.Controls["dropDateTime2_A"].Text != string.Empty) {
                        itemFiltroGen41.Valore2 = ((panel1.Controls["dropDateTime2_TxtA"] as VELTADEX_RadDateTimePicker)).Value.ToShortDateString();
                        itemFiltroGen41.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen41);
                }
            }

            if (lblDateTime3 != null) {
                if (this.dropDateTime3.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen42 = new ClsFiltroGenerico();
                    itemFiltroGen42.NomeFiltro = "DateTime3";
                    itemFiltroGen42.Operatore = this.dropDateTime3.SelectedValue.ToString();
                    itemFiltroGen42.Valore = (this.textDateTime3 as RadDateTimePicker).Value.ToShortDateString();
                    itemFiltroGen42.Tipo = Tipo.GetTipoGenericByLettera("D");
                    if (panel1.Controls["dropDateTime3_A"].Visible && panel1.Controls["dropDateTime3_A"].Text != string.Empty) {
                        itemFiltroGen42.Valore2 = ((panel1.Controls["dropDateTime3_TxtA"] as VELTADEX_RadDateTimePicker)).Value.ToShortDateString();
                        itemFiltroGen42.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen42);
                }
            }

            if (lblDateTime4 != null) {
                if (this.dropDateTime4.Text != string.Empty)   {
                    ClsFiltroGenerico itemFiltroGen43 = new ClsFiltroGenerico();
                    itemFiltroGen43.NomeFiltro = "DateTime4";
                    itemFiltroGen43.Operatore = this.dropDateTime4.SelectedValue.ToString();
                    itemFiltroGen43.Valore = (this.textDateTime4 as RadDateTimePicker).Value.ToShortDateString();
                    itemFiltroGen43.Tipo = Tipo.GetTipoGenericByLettera("D");
                    if (panel1.Controls["dropDateTime4_A"].Visible && panel1.Controls["dropDateTime4_A"].Text != string.Empty) {
                        itemFiltroGen43.Valore2 = ((panel1.Controls["dropDateTime4_TxtA"] as VELTADEX_RadDateTimePicker)).Value.ToShortDateString();
                        itemFiltroGen43.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen43);
                }
            }

            if (lblDateTime5 != null) {
                if (this.dropDateTime5.Text != string.Empty)  {
                    ClsFiltroGenerico itemFiltroGen43 = new ClsFiltroGenerico();
                    itemFiltroGen43.NomeFiltro = "DateTime5";
                    itemFiltroGen43.Operatore = this.dropDateTime5.SelectedValue.ToString();
                    itemFiltroGen43.Valore = (this.textDateTime5 as RadDateTimePicker).Value.ToShortDateString();
                    itemFiltroGen43.Tipo = Tipo.GetTipoGenericByLettera("D");
                    if (panel1.Controls["dropDateTime5_A"].Visible && panel1.Controls["dropDateTime5_A"].Text != string.Empty) {
                        itemFiltroGen43.Valore2 = ((panel1.Controls["dropDateTime5_TxtA"] as VELTADEX_RadDateTimePicker)).Value.ToShortDateString();
                        itemFiltroGen43.Operatore = "BETWEEN";
                    }
                    llstFiltri.Add(itemFiltroGen43);
                }
            }

            #region Filtro doc

            // Concatena i codici fascicolo del documento chiamante
            string strFascDocumentiSI = string.Empty;
            // Both strings stay empty unless the document-filter dropdown is visible and a calling
            // document is set, so in every other case BindGridview receives two empty strings.
            string strFascDocumentiIN = string.Empty;


            // Codes are gathered only under this condition. A null Fascicolo collection leaves the
            // code list empty but still lets the switch below set the operator.
            if (ddlFiltroDocumento.Visible && docChiamante != null)  {
                if (docChiamante.Fascicolo != null) {

                    foreach (CorpoFascicolo itemFascicolo in docChiamante.Fascicolo) {
                        // A comma is added before every code except the first, so codes 5, 12 and
                        // 40 give "5,12,40" with no leading or trailing separator.
                        if (strFascDocumentiSI != string.Empty) strFascDocumentiSI += ",";

                            strFascDocumentiSI += itemFascicolo.CodFascicolo.ToString();
                    }
                }
                // Sceglie se mostrare i fascicoli con o senza il documento
                switch (Convert.ToString(this.ddlFiltroDocumento.SelectedValue)) {
                    // Convert.ToString turns a null SelectedValue into an empty string, which
                    // matches no case. Any value other than DOC or NODOC leaves strFascDocumentiIN
                    // empty, while the code list may still have been filled above.
                    case "DOC":
                        strFascDocumentiIN = "IN";
                        break;
                    case "NODOC":
                        strFascDocumentiIN = "NOT IN";
                        break;
                }
            }

            // The saved layout for grdRisultati is chosen by key under this form's Name: "1" when
            // btnNuovoFascicolo is enabled and "2" otherwise. The call also writes
            // ID_Key_Griglia_Layout through its out parameter, so that field is refreshed on every
            // search, before the grid is bound.
            if (btnNuovoFascicolo.Enabled) {
                ClsUtilityLayoutGrid.LoadLayoutPersonalizzato(this.grdRisultati, this.Name,"1",out ID_Key_Griglia_Layout);
            }
            else {
                ClsUtilityLayoutGrid.LoadLayoutPersonalizzato(this.grdRisultati, this.Name,"2", out ID_Key_Griglia_Layout);
            }
            #endregion

            // Binding runs after the layout has been loaded. It receives the filter list, the
            // comma-separated codes and the IN or NOT IN operator, either or both of which may be
            // empty strings.
            BindGridview(llstFiltri, strFascDocumentiSI, strFascDocumentiIN);

            // Both counters are read only after binding returns: txtNumeroFiltrati shows the count
            // of grdRisultati.Rows.
            txtNumeroFiltrati.Text = grdRisultati.Rows.Count.ToString();
            // txtVisibili shows the row count of the grid's MasterView, read from the same grid
            // right after the first counter.
            txtVisibili.Text = grdRisultati.MasterView.Rows.Count.ToString();
        }
    }
}

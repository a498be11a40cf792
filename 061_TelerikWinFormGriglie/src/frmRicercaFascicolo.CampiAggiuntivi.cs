/*
 * Lays out the optional extra search fields on panel1 of the fascicolo search form. A single
 * method detaches every label, combo and input control of the twenty-six possible fields: seven
 * text, seven integer, seven decimal and five date. It then re-adds only the fields whose caption
 * member (lblAlfa1, lblmskInt1 and so on) is non-null. Each shown field becomes one row of label,
 * combo and input control, and its combo is filled by CaricaComboTesto, CaricaComboNumero or
 * CaricaComboData according to the field's kind. Two running coordinates are shared by all the
 * blocks, so rows stack in a fixed order (text, integer, decimal, date) and a hidden field leaves
 * no gap.
 */
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie {
    public partial class frmRicercaFascicolo : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm {
        /// <summary>
        /// Rebuilds the extra-field area of panel1 from the current caption members. It starts from
        /// fixed coordinates and removes everything before adding, so it can be called again after
        /// the captions change. Fields whose caption is now null disappear, and the remaining ones
        /// are laid out again from the top. The method reads no other state of the form, and it
        /// returns nothing: its only effects are control positions, label texts, combo contents and
        /// panel1's child list.
        /// </summary>
        private void CreateCampiAggiuntiviTestata() {
            // Serves both as the vertical pitch between rows and as the offset added to both
            // starting rows. Changing it moves the first row down as well as widening the spacing.
            int heightControls = 29;
            int x = 16;
            // Label row of the first shown field: 243 + 29 = 272. Labels are placed at x = 16.
            int y = 243 + heightControls;
            // Left edge of every combo, 141 pixels from the panel's left side, which leaves the
            // space between x = 16 and 141 for the label text.
            int xx = 141;
            //Parte Combo
            int yy = 240 + heightControls;
            // The combo row yy starts at 240 + 29 = 269, three pixels above the label row, and
            // both advance together so that offset holds on every row. dd is the horizontal gap
            // between a combo's right edge and the input control placed after it.
            int dd = 6;

            //PULISCO....
            panel1.Controls.Remove(labelAlfa1);
            // These removals detach all twenty-six label, combo and input triples before any are
            // re-added. On a repeated call, this is what hides a field whose caption has become
            // null. It also means the shown controls end up in panel1's collection in the order of
            // the blocks below.
            panel1.Controls.Remove(textAlfa1);
            panel1.Controls.Remove(dropAlfa1);
            panel1.Controls.Remove(labelAlfa2);
            panel1.Controls.Remove(textAlfa2);
            panel1.Controls.Remove(dropAlfa2);
            panel1.Controls.Remove(labelAlfa3);
            panel1.Controls.Remove(textAlfa3);
            panel1.Controls.Remove(dropAlfa3);
            panel1.Controls.Remove(labelAlfa4);
            panel1.Controls.Remove(textAlfa4);
            panel1.Controls.Remove(dropAlfa4);
            panel1.Controls.Remove(labelAlfa5);
            panel1.Controls.Remove(textAlfa5);
            panel1.Controls.Remove(dropAlfa5);
            panel1.Controls.Remove(labelAlfa6);
            panel1.Controls.Remove(textAlfa6);
            panel1.Controls.Remove(dropAlfa6);
            panel1.Controls.Remove(labelAlfa7);
            panel1.Controls.Remove(textAlfa7);
            panel1.Controls.Remove(dropAlfa7);
            // Integer triples: label, combo, then masked input, numbered one to seven like the
            // text fields.
            panel1.Controls.Remove(labelmskInt1);
            panel1.Controls.Remove(dropInt1);
            panel1.Controls.Remove(textmskInt1);
            panel1.Controls.Remove(labelmskInt2);
            panel1.Controls.Remove(dropInt2);
            panel1.Controls.Remove(textmskInt2);
            panel1.Controls.Remove(labelmskInt3);
            panel1.Controls.Remove(dropInt3);
            panel1.Controls.Remove(textmskInt3);
            panel1.Controls.Remove(labelmskInt4);
            panel1.Controls.Remove(dropInt4);
            panel1.Controls.Remove(textmskInt4);
            panel1.Controls.Remove(labelmskInt5);
            panel1.Controls.Remove(dropInt5);
            panel1.Controls.Remove(textmskInt5);
            panel1.Controls.Remove(labelmskInt6);
            panel1.Controls.Remove(dropInt6);
            panel1.Controls.Remove(textmskInt6);
            panel1.Controls.Remove(labelmskInt7);
            panel1.Controls.Remove(dropInt7);
            panel1.Controls.Remove(textmskInt7);
            // Decimal triples, also one to seven, removed in the same label, combo, input order as
            // the integer ones.
            panel1.Controls.Remove(labelmskDecimal1);
            panel1.Controls.Remove(dropDecimal1);
            panel1.Controls.Remove(textmskDecimal1);
            panel1.Controls.Remove(labelmskDecimal2);
            panel1.Controls.Remove(dropDecimal2);
            panel1.Controls.Remove(textmskDecimal2);
            panel1.Controls.Remove(labelmskDecimal3);
            panel1.Controls.Remove(dropDecimal3);
            panel1.Controls.Remove(textmskDecimal3);
            panel1.Controls.Remove(labelmskDecimal4);
            panel1.Controls.Remove(dropDecimal4);
            panel1.Controls.Remove(textmskDecimal4);
            panel1.Controls.Remove(labelmskDecimal5);
            panel1.Controls.Remove(dropDecimal5);
            panel1.Controls.Remove(textmskDecimal5);
            panel1.Controls.Remove(labelmskDecimal6);
            panel1.Controls.Remove(dropDecimal6);
            panel1.Controls.Remove(textmskDecimal6);
            panel1.Controls.Remove(labelmskDecimal7);
            panel1.Controls.Remove(dropDecimal7);
            panel1.Controls.Remove(textmskDecimal7);
            // Date triples, only five of them, so date fields are capped at five rows while each
            // other kind allows seven.
            panel1.Controls.Remove(labelDateTime1);
            panel1.Controls.Remove(dropDateTime1);
            panel1.Controls.Remove(textDateTime1);
            panel1.Controls.Remove(labelDateTime2);
            panel1.Controls.Remove(dropDateTime2);
            panel1.Controls.Remove(textDateTime2);
            panel1.Controls.Remove(labelDateTime3);
            panel1.Controls.Remove(dropDateTime3);
            panel1.Controls.Remove(textDateTime3);
            panel1.Controls.Remove(labelDateTime4);
            panel1.Controls.Remove(dropDateTime4);
            panel1.Controls.Remove(textDateTime4);
            panel1.Controls.Remove(labelDateTime5);
            panel1.Controls.Remove(dropDateTime5);
            panel1.Controls.Remove(textDateTime5);

            // A null caption is what keeps a field hidden. Any non-null value shows the row and
            // consumes one row of vertical space.
            if (this.lblAlfa1 != null) {
                labelAlfa1.Location = new System.Drawing.Point(x, y);
                // Text captions are assigned as they are, while the integer, decimal and date
                // blocks below pass theirs through ToString.
                labelAlfa1.Text = this.lblAlfa1;
                // Worked example: if this is the first shown field, the combo lands at (141, 269)
                // and its label at (16, 272).
                dropAlfa1.Location = new System.Drawing.Point(xx, yy);
                // Fills the combo for a text field. The integer and decimal blocks use
                // CaricaComboNumero instead, and the date blocks use CaricaComboData.
                this.CaricaComboTesto(this.dropAlfa1);
                // The input control's X is derived from the combo's location, which was set just
                // above. If the combo is 100 wide, the input starts at 141 + 100 + 6 = 247. Moving
                // or resizing the combo shifts the input with it, so the combo must be placed
                // before this line runs.
                textAlfa1.Location = new System.Drawing.Point(this.dropAlfa1.Location.X + this.dropAlfa1.Width + dd, yy);
                // The triple is attached only after its positions are set. Each block adds its
                // label, combo and input to panel1 in that order.
                panel1.Controls.Add(labelAlfa1);
                panel1.Controls.Add(dropAlfa1);
                panel1.Controls.Add(textAlfa1);
                // Both coordinates advance by the same 29 pixels only when the field is shown, so
                // the next visible field takes the following row. For example, with Alfa1 shown,
                // the next shown field's label goes to y = 301 and its combo to yy = 298.
                y += heightControls;
                yy += heightControls;
            }

            // Same pattern as the block above. If Alfa1 is hidden, Alfa2 takes the first row
            // instead, with its label at (16, 272) and its combo at (141, 269).
            if (this.lblAlfa2 != null) {
                labelAlfa2.Location = new System.Drawing.Point(x, y);
                labelAlfa2.Text = this.lblAlfa2;
                dropAlfa2.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa2);
                textAlfa2.Location = new System.Drawing.Point(this.dropAlfa2.Location.X + this.dropAlfa2.Width + dd, yy);
                panel1.Controls.Add(labelAlfa2);
                panel1.Controls.Add(dropAlfa2);
                panel1.Controls.Add(textAlfa2);
                y += heightControls;
                yy += heightControls;
            }

            // Rows are assigned purely by block order, never by the number in the name. With only
            // Alfa3 and Alfa1 shown, Alfa1 still takes the first row and Alfa3 the second.
            if (this.lblAlfa3 != null) {
                labelAlfa3.Location = new System.Drawing.Point(x, y);
                labelAlfa3.Text = this.lblAlfa3;
                dropAlfa3.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa3);
                textAlfa3.Location = new System.Drawing.Point(this.dropAlfa3.Location.X + this.dropAlfa3.Width + dd, yy);
                panel1.Controls.Add(labelAlfa3);
                panel1.Controls.Add(dropAlfa3);
                panel1.Controls.Add(textAlfa3);
                y += heightControls;
                yy += heightControls;
            }

            // Each text block reads only its own caption member. Turning on Alfa4 alone therefore
            // places it on the first row, no matter which lower-numbered captions exist.
            if (this.lblAlfa4 != null) {
                labelAlfa4.Location = new System.Drawing.Point(x, y);
                labelAlfa4.Text = this.lblAlfa4;
                dropAlfa4.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa4);
                textAlfa4.Location = new System.Drawing.Point(this.dropAlfa4.Location.X + this.dropAlfa4.Width + dd, yy);
                panel1.Controls.Add(labelAlfa4);
                panel1.Controls.Add(dropAlfa4);
                panel1.Controls.Add(textAlfa4);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblAlfa5 != null) {
                labelAlfa5.Location = new System.Drawing.Point(x, y);
                labelAlfa5.Text = this.lblAlfa5;
                dropAlfa5.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa5);
                textAlfa5.Location = new System.Drawing.Point(this.dropAlfa5.Location.X + this.dropAlfa5.Width + dd, yy);
                panel1.Controls.Add(labelAlfa5);
                panel1.Controls.Add(dropAlfa5);
                panel1.Controls.Add(textAlfa5);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblAlfa6 != null) {
                labelAlfa6.Location = new System.Drawing.Point(x, y);
                labelAlfa6.Text = this.lblAlfa6;
                dropAlfa6.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa6);
                textAlfa6.Location = new System.Drawing.Point(this.dropAlfa6.Location.X + this.dropAlfa6.Width + dd, yy);
                panel1.Controls.Add(labelAlfa6);
                panel1.Controls.Add(dropAlfa6);
                panel1.Controls.Add(textAlfa6);
                y += heightControls;
                yy += heightControls;
            }

            // Last text block. Whatever y and yy hold after it becomes the starting row for the
            // first shown integer field.
            if (this.lblAlfa7 != null) {
                labelAlfa7.Location = new System.Drawing.Point(x, y);
                labelAlfa7.Text = this.lblAlfa7;
                dropAlfa7.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboTesto(this.dropAlfa7);
                textAlfa7.Location = new System.Drawing.Point(this.dropAlfa7.Location.X + this.dropAlfa7.Width + dd, yy);
                panel1.Controls.Add(labelAlfa7);
                panel1.Controls.Add(dropAlfa7);
                panel1.Controls.Add(textAlfa7);
                y += heightControls;
                yy += heightControls;
            }

            // The integer fields begin here. The caption is turned into text with ToString, and
            // the combo is loaded with the numeric choices from CaricaComboNumero. If all seven
            // text fields are shown, this first integer row has its label at 272 + 7 × 29 = 475.
            if (this.lblmskInt1 != null) {
                labelmskInt1.Location = new System.Drawing.Point(x, y);
                labelmskInt1.Text = this.lblmskInt1.ToString();
                dropInt1.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt1);
                textmskInt1.Location = new System.Drawing.Point(this.dropInt1.Location.X + this.dropInt1.Width + dd, yy);
                panel1.Controls.Add(labelmskInt1);
                panel1.Controls.Add(dropInt1);
                panel1.Controls.Add(textmskInt1);
                y += heightControls;
                yy += heightControls;
            }

            // Same layout as the integer block above. Its row depends only on how many earlier
            // blocks had a non-null caption.
            if (this.lblmskInt2 != null) {
                labelmskInt2.Location = new System.Drawing.Point(x, y);
                labelmskInt2.Text = this.lblmskInt2.ToString();
                dropInt2.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt2);
                textmskInt2.Location = new System.Drawing.Point(this.dropInt2.Location.X + this.dropInt2.Width + dd, yy);
                panel1.Controls.Add(labelmskInt2);
                panel1.Controls.Add(dropInt2);
                panel1.Controls.Add(textmskInt2);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskInt3 != null) {
                labelmskInt3.Location = new System.Drawing.Point(x, y);
                labelmskInt3.Text = this.lblmskInt3.ToString();
                dropInt3.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt3);
                textmskInt3.Location = new System.Drawing.Point(this.dropInt3.Location.X + this.dropInt3.Width + dd, yy);
                panel1.Controls.Add(labelmskInt3);
                panel1.Controls.Add(dropInt3);
                panel1.Controls.Add(textmskInt3);
                y += heightControls;
                yy += heightControls;
            }

            // Each integer block positions its masked input from its own combo's right edge, so
            // combos of different widths give inputs that do not line up in a column.
            if (this.lblmskInt4 != null) {
                labelmskInt4.Location = new System.Drawing.Point(x, y);
                labelmskInt4.Text = this.lblmskInt4.ToString();
                dropInt4.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt4);
                textmskInt4.Location = new System.Drawing.Point(this.dropInt4.Location.X + this.dropInt4.Width + dd, yy);
                panel1.Controls.Add(labelmskInt4);
                panel1.Controls.Add(dropInt4);
                panel1.Controls.Add(textmskInt4);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskInt5 != null) {
                labelmskInt5.Location = new System.Drawing.Point(x, y);
                labelmskInt5.Text = this.lblmskInt5.ToString();
                dropInt5.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt5);
                textmskInt5.Location = new System.Drawing.Point(this.dropInt5.Location.X + this.dropInt5.Width + dd, yy);
                panel1.Controls.Add(labelmskInt5);
                panel1.Controls.Add(dropInt5);
                panel1.Controls.Add(textmskInt5);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskInt6 != null) {
                labelmskInt6.Location = new System.Drawing.Point(x, y);
                labelmskInt6.Text = this.lblmskInt6.ToString();
                dropInt6.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt6);
                textmskInt6.Location = new System.Drawing.Point(this.dropInt6.Location.X + this.dropInt6.Width + dd, yy);
                panel1.Controls.Add(labelmskInt6);
                panel1.Controls.Add(dropInt6);
                panel1.Controls.Add(textmskInt6);
                y += heightControls;
                yy += heightControls;
            }

            // Last integer block. The decimal fields continue directly below the last shown row,
            // with no extra spacing between groups.
            if (this.lblmskInt7 != null) {
                labelmskInt7.Location = new System.Drawing.Point(x, y);
                labelmskInt7.Text = this.lblmskInt7.ToString();
                dropInt7.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropInt7);
                textmskInt7.Location = new System.Drawing.Point(this.dropInt7.Location.X + this.dropInt7.Width + dd, yy);
                panel1.Controls.Add(labelmskInt7);
                panel1.Controls.Add(dropInt7);
                panel1.Controls.Add(textmskInt7);
                y += heightControls;
                yy += heightControls;
            }
            // The decimal fields reuse CaricaComboNumero, so the integer and decimal combos are
            // filled through the same method. Only the caption, combo and input members differ
            // from the integer blocks.
            if (this.lblmskDecimal1 != null) {
                labelmskDecimal1.Location = new System.Drawing.Point(x, y);
                labelmskDecimal1.Text = this.lblmskDecimal1.ToString();
                dropDecimal1.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal1);
                textmskDecimal1.Location = new System.Drawing.Point(this.dropDecimal1.Location.X + this.dropDecimal1.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal1);
                panel1.Controls.Add(dropDecimal1);
                panel1.Controls.Add(textmskDecimal1);
                y += heightControls;
                yy += heightControls;
            }

            // Same as the block above. A decimal field's row is the count of shown fields before
            // it times 29, added to the starting rows.
            if (this.lblmskDecimal2 != null) {
                labelmskDecimal2.Location = new System.Drawing.Point(x, y);
                labelmskDecimal2.Text = this.lblmskDecimal2.ToString();
                dropDecimal2.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal2);
                textmskDecimal2.Location = new System.Drawing.Point(this.dropDecimal2.Location.X + this.dropDecimal2.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal2);
                panel1.Controls.Add(dropDecimal2);
                panel1.Controls.Add(textmskDecimal2);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskDecimal3 != null) {
                labelmskDecimal3.Location = new System.Drawing.Point(x, y);
                labelmskDecimal3.Text = this.lblmskDecimal3.ToString();
                dropDecimal3.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal3);
                textmskDecimal3.Location = new System.Drawing.Point(this.dropDecimal3.Location.X + this.dropDecimal3.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal3);
                panel1.Controls.Add(dropDecimal3);
                panel1.Controls.Add(textmskDecimal3);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskDecimal4 != null) {
                labelmskDecimal4.Location = new System.Drawing.Point(x, y);
                labelmskDecimal4.Text = this.lblmskDecimal4.ToString();
                dropDecimal4.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal4);
                textmskDecimal4.Location = new System.Drawing.Point(this.dropDecimal4.Location.X + this.dropDecimal4.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal4);
                panel1.Controls.Add(dropDecimal4);
                panel1.Controls.Add(textmskDecimal4);
                y += heightControls;
                yy += heightControls;
            }

            // The fifth decimal block follows the same rule: its caption goes through ToString,
            // and its combo is filled through CaricaComboNumero.
            if (this.lblmskDecimal5 != null) {
                labelmskDecimal5.Location = new System.Drawing.Point(x, y);
                labelmskDecimal5.Text = this.lblmskDecimal5.ToString();
                dropDecimal5.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal5);
                textmskDecimal5.Location = new System.Drawing.Point(this.dropDecimal5.Location.X + this.dropDecimal5.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal5);
                panel1.Controls.Add(dropDecimal5);
                panel1.Controls.Add(textmskDecimal5);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblmskDecimal6 != null) {
                labelmskDecimal6.Location = new System.Drawing.Point(x, y);
                labelmskDecimal6.Text = this.lblmskDecimal6.ToString();
                dropDecimal6.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal6);
                textmskDecimal6.Location = new System.Drawing.Point(this.dropDecimal6.Location.X + this.dropDecimal6.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal6);
                panel1.Controls.Add(dropDecimal6);
                panel1.Controls.Add(textmskDecimal6);
                y += heightControls;
                yy += heightControls;
            }

            // Last decimal block. What follows is the date group, which uses its own combo loader.
            if (this.lblmskDecimal7 != null) {
                labelmskDecimal7.Location = new System.Drawing.Point(x, y);
                labelmskDecimal7.Text = this.lblmskDecimal7.ToString();
                dropDecimal7.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboNumero(this.dropDecimal7);
                textmskDecimal7.Location = new System.Drawing.Point(this.dropDecimal7.Location.X + this.dropDecimal7.Width + dd, yy);
                panel1.Controls.Add(labelmskDecimal7);
                panel1.Controls.Add(dropDecimal7);
                panel1.Controls.Add(textmskDecimal7);
                y += heightControls;
                yy += heightControls;
            }
            // Date fields fill their combo through CaricaComboData, and their input control
            // follows the same gap rule of dd pixels after the combo.
            if (this.lblDateTime1 != null) {
                labelDateTime1.Location = new System.Drawing.Point(x, y);
                labelDateTime1.Text = this.lblDateTime1.ToString();
                dropDateTime1.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboData(this.dropDateTime1);
                textDateTime1.Location = new System.Drawing.Point(this.dropDateTime1.Location.X + this.dropDateTime1.Width + dd, yy);
                panel1.Controls.Add(labelDateTime1);
                panel1.Controls.Add(dropDateTime1);
                panel1.Controls.Add(textDateTime1);
                y += heightControls;
                yy += heightControls;
            }

            // Same as the first date block. A hidden earlier date field simply lets this one move
            // up a row.
            if (this.lblDateTime2 != null) {
                labelDateTime2.Location = new System.Drawing.Point(x, y);
                labelDateTime2.Text = this.lblDateTime2.ToString();
                dropDateTime2.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboData(this.dropDateTime2);
                textDateTime2.Location = new System.Drawing.Point(this.dropDateTime2.Location.X + this.dropDateTime2.Width + dd, yy);
                panel1.Controls.Add(labelDateTime2);
                panel1.Controls.Add(dropDateTime2);
                panel1.Controls.Add(textDateTime2);
                y += heightControls;
                yy += heightControls;
            }

            if (this.lblDateTime3 != null) {
                labelDateTime3.Location = new System.Drawing.Point(x, y);
                labelDateTime3.Text = this.lblDateTime3.ToString();
                dropDateTime3.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboData(this.dropDateTime3);
                textDateTime3.Location = new System.Drawing.Point(this.dropDateTime3.Location.X + this.dropDateTime3.Width + dd, yy);
                panel1.Controls.Add(labelDateTime3);
                panel1.Controls.Add(dropDateTime3);
                panel1.Controls.Add(textDateTime3);
                y += heightControls;
                yy += heightControls;
            }

            // The fourth date block. As with the others, its label sits three pixels below its
            // combo and input.
            if (this.lblDateTime4 != null) {
                labelDateTime4.Location = new System.Drawing.Point(x, y);
                labelDateTime4.Text = this.lblDateTime4.ToString();
                dropDateTime4.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboData(this.dropDateTime4);
                textDateTime4.Location = new System.Drawing.Point(this.dropDateTime4.Location.X + this.dropDateTime4.Width + dd, yy);
                panel1.Controls.Add(labelDateTime4);
                panel1.Controls.Add(dropDateTime4);
                panel1.Controls.Add(textDateTime4);
                y += heightControls;
                yy += heightControls;
            }

            // Final block. With all twenty-six fields shown, this last row's label sits at 272 +
            // 25 × 29 = 997 and its combo at 994.
            if (this.lblDateTime5 != null) {
                labelDateTime5.Location = new System.Drawing.Point(x, y);
                labelDateTime5.Text = this.lblDateTime5.ToString();
                dropDateTime5.Location = new System.Drawing.Point(xx, yy);
                this.CaricaComboData(this.dropDateTime5);
                textDateTime5.Location = new System.Drawing.Point(this.dropDateTime5.Location.X + this.dropDateTime5.Width + dd, yy);
                panel1.Controls.Add(labelDateTime5);
                panel1.Controls.Add(dropDateTime5);
                panel1.Controls.Add(textDateTime5);
                y += heightControls;
                // These last increments are never read, since the method ends here. The bottom of
                // the laid-out area is therefore not kept anywhere for later use.
                yy += heightControls;
            }
        }
    }
}

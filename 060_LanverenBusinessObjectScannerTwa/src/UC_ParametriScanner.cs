/*
 * Shows a profile's scan settings as a two-column grid of labelled controls and converts both ways
 * between those controls and a ClsAcquisizioneValori. SetValori maps stored codes to list
 * positions, clamps numbers into the spinner ranges and turns "S" flags into ticks.
 * GetParametriScanner does the reverse, so list positions, format names and "S"/"N" flags
 * round-trip. The constructor ends by showing the defaults, so the control holds valid values
 * before any profile is loaded.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.ScannerTwain
{
    /// <summary>
    /// The scan settings of a profile, shown in ImpostaScanner and ParametriScanner: acquisition type,
    /// feed, image type, brightness, contrast, resolution, page format, deskew, duplex and blank-page
    /// removal. SetParametriScannerProfili loads the current values of a profile of the logged user
    /// (its defaults when it has none, the control's own defaults for -1), GetParametriScanner hands
    /// back what is shown.
    /// </summary>
    public class UC_ParametriScanner : UserControl
    {
        // Values as ImpostaScanner reads them: TipoAcquisizione 1 = one file for all pages,
        // Alimentazione 0 = feeder, TipoImmagine 0 colour / 1 grey / 2 black and white.
        private static readonly string[] TipiAcquisizione = { "Un file per pagina", "Un file per tutte le pagine" };
        /// <summary>
        /// The position in each array is the stored code, so reordering or inserting entries
        /// changes the meaning of values already saved in profiles.
        /// </summary>
        private static readonly string[] Alimentazioni = { "Alimentatore", "Piano" };
        private static readonly string[] TipiImmagine = { "Colori", "Scala di grigi", "Bianco e nero" };
        /// <summary>
        /// Matched against the upper-cased stored FormatoPagina, so entries must stay upper-case.
        /// </summary>
        private static readonly string[] Formati = { "A4", "A3", "A5", "A6", "B4", "B5", "USLETTER", "USLEGAL", "BUSINESSCARD" };

        private RadDropDownList cmbTipoAcquisizione;
        private RadDropDownList cmbAlimentazione;
        private RadDropDownList cmbTipoImmagine;
        private RadDropDownList cmbFormatoPagina;
        private RadSpinEditor spnLuminosita;
        private RadSpinEditor spnContrasto;
        private RadSpinEditor spnRisoluzione;
        private RadCheckBox chkDeskew;
        private RadCheckBox chkDuplex;
        private RadCheckBox chkEliminaPagineBianche;

        public UC_ParametriScanner()
        {
            this.Dock = DockStyle.Fill;
            // With two columns, each label/control pair added by Aggiungi fills one row: the label
            // in the left cell, the control in the right.
            TableLayoutPanel layout = new TableLayoutPanel();
            layout.Dock = DockStyle.Fill;
            layout.ColumnCount = 2;
            layout.AutoScroll = true;

            cmbTipoAcquisizione = NuovaLista(TipiAcquisizione);
            cmbAlimentazione = NuovaLista(Alimentazioni);
            cmbTipoImmagine = NuovaLista(TipiImmagine);
            cmbFormatoPagina = NuovaLista(Formati);
            spnLuminosita = NuovoSpin(-1000, 1000);
            spnContrasto = NuovoSpin(-1000, 1000);
            // Resolution is kept between 50 and 1200 dpi; loaded values outside this range are
            // clamped rather than rejected.
            spnRisoluzione = NuovoSpin(50, 1200);
            chkDeskew = new RadCheckBox();
            chkDuplex = new RadCheckBox();
            chkEliminaPagineBianche = new RadCheckBox();

            Aggiungi(layout, "Tipo acquisizione", cmbTipoAcquisizione);
            Aggiungi(layout, "Alimentazione", cmbAlimentazione);
            Aggiungi(layout, "Tipo immagine", cmbTipoImmagine);
            Aggiungi(layout, "Luminosità", spnLuminosita);
            Aggiungi(layout, "Contrasto", spnContrasto);
            Aggiungi(layout, "Risoluzione (dpi)", spnRisoluzione);
            Aggiungi(layout, "Formato pagina", cmbFormatoPagina);
            Aggiungi(layout, "Raddrizza pagine", chkDeskew);
            Aggiungi(layout, "Fronte/retro", chkDuplex);
            Aggiungi(layout, "Elimina pagine bianche", chkEliminaPagineBianche);
            this.Controls.Add(layout);

            // Without this call the lists would start with no selection and the spinners at their
            // own defaults.
            SetValori(null);
        }

        private static RadDropDownList NuovaLista(string[] voci)
        {
            RadDropDownList lista = new RadDropDownList();
            // The user can only pick listed items, so a selected index always points into the
            // matching array.
            lista.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            lista.Items.AddRange(voci);
            return lista;
        }

        private static RadSpinEditor NuovoSpin(int minimo, int massimo)
        {
            RadSpinEditor spin = new RadSpinEditor();
            spin.Minimum = minimo;
            spin.Maximum = massimo;
            return spin;
        }

        private static void Aggiungi(TableLayoutPanel layout, string etichetta, Control controllo)
        {
            RadLabel label = new RadLabel();
            label.Text = etichetta;
            label.AutoSize = true;
            layout.Controls.Add(label);
            layout.Controls.Add(controllo);
        }

        /// <summary>
        /// Shows the values of the profile codProfilo of the logged user: its current values, else its
        /// defaults; -1 (no profile) or a profile without values shows the control's defaults.
        /// </summary>
        public void SetParametriScannerProfili(int codProfilo)
        {
            ClsAcquisizioneValori valori = null;
            // A negative code or no logged user skips both lookups and leaves valori null, which
            // shows the defaults.
            if (codProfilo > -1 && ClsFramework.Login != null)
            {
                // Current values win; the profile's defaults are read only when no current row
                // exists.
                valori = new ClsAcquisizioneValoriCorrenti().GetByPK(codProfilo, ClsFramework.Login);
                if (valori == null)
                    valori = new ClsAcquisizioneValoriDefault().GetByPK(codProfilo, ClsFramework.Login);
            }
            SetValori(valori);
        }

        private void SetValori(ClsAcquisizioneValori valori)
        {
            // Defaults when a value is missing or out of range: "Un file per pagina", "Piano" and
            // "Bianco e nero".
            cmbTipoAcquisizione.SelectedIndex = Indice(valori == null ? null : valori.TipoAcquisizione, TipiAcquisizione.Length, 0);
            cmbAlimentazione.SelectedIndex = Indice(valori == null ? null : valori.Alimentazione, Alimentazioni.Length, 1);
            cmbTipoImmagine.SelectedIndex = Indice(valori == null ? null : valori.TipoImmagine, TipiImmagine.Length, 2);
            // Clamped into the spinner range, since the stored value may exceed it; a missing
            // value gives 0 (200 dpi for resolution).
            spnLuminosita.Value = Math.Max(spnLuminosita.Minimum, Math.Min(spnLuminosita.Maximum, valori != null && valori.Luminosita.HasValue ? valori.Luminosita.Value : 0));
            spnContrasto.Value = Math.Max(spnContrasto.Minimum, Math.Min(spnContrasto.Maximum, valori != null && valori.Contrasto.HasValue ? valori.Contrasto.Value : 0));
            // For example a stored 2400 shows as 1200, and 30 shows as 50.
            spnRisoluzione.Value = Math.Max(spnRisoluzione.Minimum, Math.Min(spnRisoluzione.Maximum, valori != null && valori.Risoluzione.HasValue ? valori.Risoluzione.Value : 200));
            // Matching ignores case: "a4" finds "A4" at 0, while an unknown name such as "Letter"
            // gives -1 and falls back to A4.
            int formato = valori == null || valori.FormatoPagina == null ? -1 : Array.IndexOf(Formati, valori.FormatoPagina.ToUpper());
            cmbFormatoPagina.SelectedIndex = formato < 0 ? 0 : formato;
            // Only an exact "S" ticks a box; "N", null or any other text leaves it clear.
            chkDeskew.Checked = valori != null && valori.Deskew == "S";
            chkDuplex.Checked = valori != null && valori.Duplex == "S";
            chkEliminaPagineBianche.Checked = valori != null && valori.EliminaPagineBianche == "S";
        }

        private static int Indice(short? valore, int numeroVoci, int predefinito)
        {
            // A code is used only when it is a valid position: with three image types, 1 gives 1,
            // while 5, -1 or null give the default.
            return valore.HasValue && valore.Value >= 0 && valore.Value < numeroVoci ? valore.Value : predefinito;
        }

        /// <summary>
        /// The values shown, for a scan or for saving into a profile (CodiceProfilo and Utente are set
        /// by the caller).
        /// </summary>
        public ClsAcquisizioneValori GetParametriScanner()
        {
            ClsAcquisizioneValori valori = new ClsAcquisizioneValori();
            // Math.Max turns a missing selection (-1) into the first item, so the saved code is
            // never negative.
            valori.TipoAcquisizione = (short)Math.Max(0, cmbTipoAcquisizione.SelectedIndex);
            valori.Alimentazione = (short)Math.Max(0, cmbAlimentazione.SelectedIndex);
            valori.TipoImmagine = (short)Math.Max(0, cmbTipoImmagine.SelectedIndex);
            valori.Luminosita = (int)spnLuminosita.Value;
            valori.Contrasto = (int)spnContrasto.Value;
            // The spinner range (50–1200) fits in a short, so this cast does not overflow.
            valori.Risoluzione = (short)spnRisoluzione.Value;
            // The format is saved by name, not by position, which is the form SetValori
            // upper-cases and looks up.
            valori.FormatoPagina = Formati[Math.Max(0, cmbFormatoPagina.SelectedIndex)];
            valori.Deskew = chkDeskew.Checked ? "S" : "N";
            valori.Duplex = chkDuplex.Checked ? "S" : "N";
            valori.EliminaPagineBianche = chkEliminaPagineBianche.Checked ? "S" : "N";
            return valori;
        }
    }
}

/*
 * Sets up the Telerik WinForms look and small grid and combo helpers for the GUI. The three static
 * fields hold the current theme's id, dark flag and resource name. They are filled from ClsTemi by
 * the theme initialisers and read by GetResourceIcon and GetResourceTileForeColor, so theme setup
 * should run before icons or tile colours are fetched. The public InizializzaApplicationTheme
 * overloads first refresh those fields, then all pass into the private three-argument overload,
 * which loads the theme package and applies it. The other methods fill operator drop-downs, size
 * labels and grid columns, format date columns and read the grid's current cell.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.Resources;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.Utilities
{
    public class ClsUtilityTelerik
    {
        /// <summary>
        /// Built-in defaults that stay in force until a ClsTemi lookup returns a non-null theme; a
        /// null lookup leaves the previous values untouched.
        /// </summary>
        private static int _idTema { get; set; } = 2;
        private static bool _isTemaScuro { get; set; } = false;
        private static string _nomeRisorsa { get; set; } = "NTS-FluentDark-C2i-WHITE-DEF";

        /// <summary>
        /// Set once a theme package has been loaded, so later plain calls skip reloading unless
        /// design mode or reset is requested.
        /// </summary>
        private static bool IsRegistraPackageResource;
        /// <summary>
        /// Rappresenta il tema utilizzato (per identificarlo)
        /// </summary>
        public static bool isTemaScuro => _isTemaScuro;

        #region Tema
        /// <summary>
        /// Inizializzo Tema Utente ( per la GUI )
        /// </summary>
        private static void InizializzaApplicationThemeUtente()
        {
            // Reads the user's stored theme without saving anything back.
            ClsTemi retVal = ClsTemi.GetTemaUtenteCorrente();
            if (retVal != null)
            {
                _idTema = retVal.idTema;
                _isTemaScuro = retVal.IsTemaScuro;
                _nomeRisorsa = retVal.NomeRisorsa;
            }
        }
        /// <summary>
        /// Inizializzo Tema Utente ( per la GUI )
        /// </summary>
        /// <param name="idTema"></param>
        private static void InizializzaApplicationThemeUtente(int idTema)
        {
            // Looks up an explicit theme id and, only when it exists, makes it current and stores
            // it as the user's choice.
            ClsTemi retVal = ClsTemi.GetTema(idTema);
            if (retVal != null)
            {
                _idTema = retVal.idTema;
                _isTemaScuro = retVal.IsTemaScuro;
                _nomeRisorsa = retVal.NomeRisorsa;
                // Save
                ClsTemi.SaveTemaUtenteCorrente(_idTema);
            }
        }
        /// <summary>
        /// Inizializzo il Tema
        /// </summary>
        /// <param name="IsDesignMode"></param>
        public static void InizializzaApplicationTheme(bool IsDesignMode)
        {
            // Non-short-circuit OR: the body runs when no package has been loaded yet or in design
            // mode.
            if (!IsRegistraPackageResource | IsDesignMode)
            {
                // Passed as false so the private overload reloads only for the same reasons
                // checked here.
                bool reset = false;
                InizializzaApplicationThemeUtente();
                InizializzaApplicationTheme(IsDesignMode, _idTema, reset);
            }
        }
        /// <summary>
        /// Inizializzo il Tema
        /// </summary>
        /// <param name="IsDesignMode"></param>
        public static void InizializzaApplicationTheme(bool IsDesignMode, bool reset)
        {
            // Adds reset to the conditions, letting a caller force a reload even after a package
            // is registered.
            if (!IsRegistraPackageResource | IsDesignMode | reset)
            {
                InizializzaApplicationThemeUtente();
                InizializzaApplicationTheme(IsDesignMode, _idTema, reset);
            }
        }
        /// <summary>
        /// Inizializzo il Tema
        /// </summary>
        /// <param name="IsDesignMode"></param>
        /// <param name="idTema"></param>
        public static void InizializzaApplicationTheme(bool IsDesignMode, int idTema)
        {
            // reset is true here, so choosing a theme by id always reloads and saves it, whatever
            // IsRegistraPackageResource holds.
            bool reset = true;
            if (!IsRegistraPackageResource | IsDesignMode | reset)
            {
                InizializzaApplicationThemeUtente(idTema);
                InizializzaApplicationTheme(IsDesignMode, idTema, reset);
            }
        }
        /// <summary>
        /// Inizializzo il Tema
        /// </summary>
        /// <param name="IsDesignMode"></param>
        /// <param name="idTema"></param>
        /// <param name="reset"></param>
        private static void InizializzaApplicationTheme(bool IsDesignMode, int idTema, bool reset)
        {
            // Last gate before loading; the idTema argument is not read here, the package comes
            // from _nomeRisorsa set by the caller's earlier lookup.
            if (!IsRegistraPackageResource | IsDesignMode | reset)
            {
                // Flag is raised before loading, so the public overloads treat the package as
                // registered from this point on.
                IsRegistraPackageResource = true;
                // The embedded package path and the applied theme name both come from
                // _nomeRisorsa; the package is loaded first, then made the application theme.
                ThemeResolutionService.LoadPackageResource("Lanveren.BusinessObject.Utilities.tssp."
                        + _nomeRisorsa + ".tssp");
                ThemeResolutionService.ApplicationThemeName = _nomeRisorsa;
            }
        }
        #endregion

        #region Icone e Immagini
        public static Bitmap GetResourceIcon(string nomeIcona)
        {
            if (_isTemaScuro)
            {
                // The prefix picks the icon variant for the current theme: light icons for dark
                // themes, grey ones otherwise.
                return (Bitmap)GlobalResources.ResourceManager.GetObject("ffffff_" + nomeIcona);
            }
            else
            {
                return (Bitmap)GlobalResources.ResourceManager.GetObject("_777777_" + nomeIcona);
            }
        }
        public static Bitmap GetResourceImage(string nomeImmagine)
        {
            return (Bitmap)GlobalResources.ResourceManager.GetObject(nomeImmagine);
        }
        /// <summary>
        /// Ritorna l'icona per il Tile
        /// </summary>
        /// <param name="nomeTile"></param>
        /// <returns></returns>
        public static Bitmap GetResourceTileImage(string nomeTile)
        {
            // A blank or whitespace-only tile name falls back to a fixed default icon, still
            // chosen by theme.
            if (nomeTile.Trim() != String.Empty)
            {
                return GetResourceIcon(nomeTile);
            }
            else
            {
                return GetResourceIcon("icon_aggiorna_attributi_2x");
            }
        }
        public static Color GetResourceTileForeColor()
        {
            if (_isTemaScuro)
            {
                return Color.White;
            }
            else
            {
                return Color.Black;
            }
        }
        #endregion

        #region Caricamento Combo
        public static void CaricaComboData(RadDropDownList ddl)
        {
            ddl.Items.Clear();
            // Blank first entry is preselected so a date filter starts with no operator chosen.
            RadListDataItem itemVuoto = new RadListDataItem("", "");
            itemVuoto.Selected = true;
            ddl.Items.Add(itemVuoto);
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem("da", "da"));
        }
        public static void CaricaComboNumerica(RadDropDownList ddl)
        {
            ddl.Items.Clear();
            ddl.Items.Add(new RadListDataItem("", ""));
            // Unlike the date combo, the numeric combo starts on "=", with the blank entry still
            // available.
            RadListDataItem itemUguale = new RadListDataItem("=", "=");
            itemUguale.Selected = true;
            ddl.Items.Add(itemUguale);
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem("da", "da"));
        }
        #endregion

        /// <summary>
        /// Restituisce la larghezza per la label in base alla descrizione in ingresso
        /// </summary>
        public static int GetLunghezzaLabel(string descrizione, int maxConsentito)
        {
            // Rough width of five pixels per character, capped only when maxConsentito is
            // positive; e.g. "Codice" gives 6 × 5 = 30, cut to 20 when the cap is 20, kept at 30
            // when the cap is 0.
            int Ritorno = descrizione.Length * 5;
            if (maxConsentito > 0)
            {
                if (Ritorno > maxConsentito) Ritorno = maxConsentito;
            }
            return Ritorno;
        }
        /// <summary>
        /// Restituisce la larghezza per la label in base alla descrizione in ingresso
        /// </summary>
        public static int GetLunghezzaLabel(string descrizione, Font font)
        {
            // Exact pixel width for the given font, with no upper limit, unlike the other
            // overload.
            return TextRenderer.MeasureText(descrizione, font).Width;
        }

        /// <summary>
        /// Metodo che calcola la larghezza delle colonne in base la testata.
        /// </summary>
        /// <param name="gridCorrente"></param>
        public static void ImpostaLarghezza(RadGridView gridCorrente)
        {
            // Uses a default factor of 15 pixels per header character.
            ImpostaLarghezza(gridCorrente, 15);
        }

        /// <summary>
        /// Le colonne di date della griglia mostrano la data come gg/mm/aaaa.
        /// </summary>
        public static void ImpostaData(RadGridView gridCorrente)
        {
            if (gridCorrente == null)
                return;
            foreach (GridViewColumn item in gridCorrente.Columns)
            {
                GridViewDataColumn colonna = item as GridViewDataColumn;
                // The as-cast skips non-data columns; both DateTime and nullable DateTime columns
                // get the day/month/year format.
                if (colonna != null && (colonna.DataType == typeof(DateTime) || colonna.DataType == typeof(DateTime?)))
                    colonna.FormatString = "{0:dd/MM/yyyy}";
            }
        }
        #region ImpostaLarghezza
        /// <summary>
        /// Metodo che calcola la larghezza delle colonne in base la testata.
        /// </summary>
        /// <param name="gridCorrente"></param>
        public static void ImpostaLarghezza(RadGridView gridCorrente, int FattoreMoltiplicatico)
        {
            try
            {
                if (gridCorrente != null)
                {
                    // Each column is taken as a GridViewDataColumn; any exception in the loop is
                    // passed to ClsException.GestException as an error instead of being thrown.
                    foreach (GridViewDataColumn item in gridCorrente.Columns)
                    {
                        int Larghezza = item.HeaderText.Length;
                        // Width is header length times the factor, e.g. "Descrizione" (11
                        // characters) × 15 = 165.
                        gridCorrente.Columns[item.Name].Width = Larghezza * FattoreMoltiplicatico;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(
                    ex.ToString(),
                    enumErrorType.ERRORE,
                    "ImpostaLarghezza");
            }
        }
        #endregion
        /// <summary>
        /// Returns true with the cell text in corrente when the current row has a non-empty value
        /// in the named column; otherwise corrente stays empty and the result is false.
        /// </summary>
        public static bool ValidaCampoCorrente(RadGridView grd, string strNomeCampoGriglia, out string corrente)
        {
            bool esito = false;
            corrente = string.Empty;

            try
            {
                // Checks run in order so each one guards the next: row, cell, value, then
                // non-empty text.
                if ((grd.CurrentRow != null)
                    && (grd.CurrentRow.Cells[strNomeCampoGriglia] != null)
                    && (grd.CurrentRow.Cells[strNomeCampoGriglia].Value != null)
                    && (grd.CurrentRow.Cells[strNomeCampoGriglia].Value.ToString() != String.Empty))
                {
                    corrente = grd.CurrentRow.Cells[strNomeCampoGriglia].Value.ToString();
                    esito = true;
                }
                else
                {
                    // Missing selection or an empty cell is reported to the user as an information
                    // message, not as an error.
                    ClsException.GestException(
                        "Selezionare un record nella griglia.",
                        enumErrorType.INFORMAZIONE,
                        "ValidaCampoCorrente");

                }
            }
            catch (Exception ex)
            {
                // Unexpected failures are reported as errors and the method still returns false.
                ClsException.GestException(
                    ex.ToString(),
                    enumErrorType.ERRORE,
                    "ValidaCampoCorrente");
            }

            return esito;
        }
    }
}

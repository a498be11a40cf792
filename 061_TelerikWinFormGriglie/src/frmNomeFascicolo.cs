/*
 * Lists the objects returned by ClsBusOggetti.GetAllCollectionFascicolazione in a grid where only
 * the function-name column is editable, and lets the user save, reload or clear those names. The
 * form's Load event binds the collection, and the menu buttons then save, reload or clear through
 * the same coll_BusOggetti field. Load and FormClosed also restore and store the window size per
 * login.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Telerik.WinControls;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;

namespace TelerikWinFormGriglie
{
    public partial class frmNomeFascicolo : VELTADEX_RadForm
    {
        private const string NomeClasse = "frmNomeFascicolo";
        public ClsRecent rec = new ClsRecent();

        #region "Private"
        private ClsBusOggetti.BUS_Oggetti_Collection coll_BusOggetti = null;

        #endregion

        public frmNomeFascicolo()
        {
            InitializeComponent();

            // Runs after InitializeComponent so the localized title replaces the designer's "Nome
            // fascicolo" text.
            InitializeDesignComponent();
        }

        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // LOCALIZZAZIONE MASCHERA
                this.Text = GetMsg("B7BA9EBF-AD2B-42E2-A2A3-57F9A19D9A9D");
            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void frmNomeFascicolo_Load(object sender, EventArgs e)
        {
            try
            {
                // The grid is rebound to this field, so later Save and Delete act on the same
                // objects the user is editing.
                coll_BusOggetti = ClsBusOggetti.GetAllCollectionFascicolazione();
                grdBusOggetti.DataSource = coll_BusOggetti;

                int intLarg = 0;
                int intAlt = 0;

                // When nothing is stored, GetRecent returns false and the designer size is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI", out intLarg, out intAlt))
                {
                    this.Width = intLarg;
                    this.Height = intAlt;

                    // Re-centres the window because the startup centring used the designer size,
                    // not the restored one.
                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "frmNomeFascicolo_Load");
            }
        }

        private void frmNomeFascicolo_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // The key must match the one read in Load, or the saved size is never restored.
                rec.SetRecent(ClsFramework.Login, "FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI", this.Width, this.Height);

            }
            catch (Exception ex)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(ex.ToString(), enumErrorType.INFORMAZIONE, "frmNomeFascicolo_FormClosed");
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Every object is written, edited or not.
            foreach (ClsBusOggetti busOggetto in coll_BusOggetti)
            {
                busOggetto.Update();
            }
        }
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Fetches a new collection, so grid edits not yet passed to Update are no longer
            // shown.
            coll_BusOggetti = ClsBusOggetti.GetAllCollectionFascicolazione();
            grdBusOggetti.DataSource = coll_BusOggetti;
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            try
            {
                ClsBusOggetti busOggetto = (ClsBusOggetti)grdBusOggetti.MasterView.CurrentRow.DataBoundItem;
                // Deleting only empties the function name of the current row; the row stays in the
                // grid.
                busOggetto.FunzioneNomeFascicolo = "";
                busOggetto.Update();
            }
            catch (Exception)
            { }

        }
    }
}

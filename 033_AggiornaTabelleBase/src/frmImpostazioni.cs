/*
 * Lists base-table headers in a grid with a checkbox each and passes the codes of the checked ones
 * to ClsAlimentaTabelleBaseMassiva.AlimentaMassiva after the user confirms. Load fills tb_coll and
 * binds it through the BindingSource. The grid's Selected column then writes into the same objects
 * that btnSalva_Click and Seleziona read. The window size is restored on Load and saved on close
 * under one key for the current login.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace AggiornaTabelleBase
{
    public partial class frmImpostazioni : VELTADEX_RadForm
    {
        /// <summary>
        /// The designer assigns this constant to the form's Name.
        /// </summary>
        const String NomeClasse = "frmImpostazioni";

        //VAR
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Load replaces this empty collection, so if loading fails the grid stays empty and saving
        /// reports that nothing is selected.
        /// </summary>
        TestaTabellaBase_Collection tb_coll = new TestaTabellaBase_Collection();

        #region Costruttore + InitializeDesignComponent

        /// <summary>
        /// Costruttore.
        /// </summary>
        public frmImpostazioni()
        {
            InitializeComponent();
            // Must run after InitializeComponent, since it overwrites the captions the designer
            // set.
            InitializeDesignComponent();
        }

        /// <summary>
        /// Metodo: Inizializza componenti di Design 
        /// </summary>
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // If a lookup throws, the error is logged and the captions not yet replaced keep
                // their designer text.
                this.Text = GetMsg("C774BBD3-B40E-4235-8902-6907B0C18DA4"); //Impostazioni
                this.btnSeleziona.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4"); // Seleziona tutti
                this.btnDeseleziona.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571"); // Deseleziona tutti
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErr, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region Load / FormClosed

        private void frmImpostazioni_Load(object sender, EventArgs e)
        {
            int width = 0, height = 0;
            try
            {

                // Both tb_coll and the binding source are repointed to the returned collection, so
                // grid edits and the save loop act on the same instances.
                this.tb_coll = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                this.testaTabellaBaseCollectionBindingSource.DataSource = this.tb_coll;

                // The key must match the one in FrmWF_Consolle_FormClosed. The form is re-centred
                // because CenterScreen placed it at its designer size.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI", out width, out height) == true)
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErr, "frmImpostazioni_Load");
            }
        }

        private void FrmWF_Consolle_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Saves the size under the same login and key that Load reads.
                this.rec.SetRecent(ClsFramework.Login, "FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.GestErrRep, "FrmWF_Consolle_FormClosed");
            }
        }

        #endregion

        #region Controllo Eventi

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.radMenu.Focus();

                List<Int32> list_tb = new List<Int32>();

                // A checked row whose Codice is null makes Value throw InvalidOperationException,
                // which the catch below logs, and nothing is processed.
                foreach (TestaTabellaBase tb in this.tb_coll)
                {
                    if (tb.Selected)
                        list_tb.Add(tb.Codice.Value);
                }

                // With no row checked, only an information message is shown and no confirmation is
                // asked.
                if (list_tb.Count == 0)
                {
                    ClsException.GestException(enumErrore.SelectRow2, enumErrorType.Info, new string[] { });
                    return;
                }

                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ConfirmAlimentaTabelleBase, new string[] { }) != DialogResultBF.Yes)
                    return;

                // The finally block also clears this, so the wait cursor ends even if
                // AlimentaMassiva throws.
                Application.UseWaitCursor = true;
                String strErrore = string.Empty;
                // strErrore is filled by the call and only shown to the user when it
                // returns false.
                bool esito = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(list_tb, out strErrore);
                Application.UseWaitCursor = false;
                if (esito == true)
                {
                    ClsException.GestException(enumErrore.OkAlimentaTabelleBase, enumErrorType.Success, new string[] { });
                }
                else
                    ClsException.GestException(enumErrore.KoAlimentaTabelleBase, enumErrorType.Danger, new string[] { strErrore });
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.GestErr, "btnSalva_Click");
            }
            finally
            {
                Application.UseWaitCursor = false;
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            Seleziona(true);
        }

        private void btnDeseleziona_Click(object sender, EventArgs e)
        {
            Seleziona(false);
        }

        /// <summary>
        /// Selects (true) or deselects (false) every base table of the list, as btnSalva_Click reads them.
        /// </summary>
        private void Seleziona(bool bSeleziona)
        {
            foreach (TestaTabellaBase tb in this.tb_coll)
                tb.Selected = bSeleziona;
            // The flags were changed in code rather than through the grid, so the bindings are
            // reset to make the grid show them. The false argument means the item type's schema is
            // unchanged.
            this.testaTabellaBaseCollectionBindingSource.ResetBindings(false);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // This ends the whole application, not only this form. WinForms still raises
            // FormClosed, so the size is saved.
            Application.Exit();
        }
        #endregion
    }
}

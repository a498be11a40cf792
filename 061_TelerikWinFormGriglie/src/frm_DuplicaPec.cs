/*
 * Shows a form for copying PEC data from one company, whose code the constructor receives, to
 * companies the user ticks in a grid. On load, the grid is bound to every company except the
 * origin. Only the Seleziona checkbox column can be edited, and buttons tick or untick every row.
 * Duplica calls DuplicaDatiPec once for each ticked row, then shows one error or one success
 * message and closes the form only on success.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;


namespace TelerikWinFormGriglie
{
    public partial class frm_DuplicaPec : VELTADEX_RadForm
    {

        //Oggetto string

        public string CodiceOrigine = "";



        //Costruttore //

        public frm_DuplicaPec(string CodiceDittaOrigine)
        {
            // Errors are handed to GestException with the context ".ctor" instead of propagating,
            // so the caller still gets a form instance.
            try
            {
                InitializeComponent();
                InitializeDesignComponent();
                // Load filters the grid on this code and btnDuplica uses it as the source, so it
                // must be set before the form is shown.
                this.CodiceOrigine = CodiceDittaOrigine;

            }
            catch (Exception Err)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Err.ToString(),
                    Utility.enumErrorType.ERRORE, ".ctor");
            }
        }



        public  void InitializeDesignComponent()
        {
            // The wait cursor covers the caption lookups, and the finally block restores the
            // default cursor even if a lookup throws.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {

                // Captions are fetched by key through GetMsg, and the trailing comments give the
                // intended text.
                this.Text = GetMsg("CBAFE026-7179-4433-8AF2-E881483DD48C");// "Duplica DatiPEC"; 
                btnDeSeleziona.Text = GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");// "Deseleziona Tutti";
                btnDuplica.Text = GetMsg("03CD1D45-7563-4227-B1B3-A76796DFD6BC");// "Duplica DatiPEC";
                btnSeleziona.Text = GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");// "Seleziona Tutti";

            }
            catch (Exception Err)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Err.ToString(),
                    Utility.enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {

            // The comparison is trimmed and case-insensitive. Cancelling every other column leaves
            // the grid read-only apart from the selection checkbox.
            if (e.Column.Name.Trim().ToLower() != "seleziona".ToLower())
            {
                e.Cancel = true;
                return;
            }
        }

        private void frm_DuplicaPec_Load(object sender, EventArgs e)
        {
              Lanveren.BusinessObject.GestoreFramework.ClsASZalveNixAnagrafiDitte_Collection Collection = Lanveren.BusinessObject.GestoreFramework.ClsASZalveNixAnagrafiDitte.GetAllCollection();
                // Removing the origin keeps a company from being its own destination. The match is
                // trimmed and case-insensitive, so " ab1 " removes "AB1".
                Collection.RemoveAll(x => x.Codice.Trim().ToLower() == CodiceOrigine.Trim().ToLower());
         

            grd.DataSource = Collection;


            // Writes false into Seleziona for rows 0 to Count - 2; with 4 rows, rows 0, 1 and 2
            // are set.
            for (int i = 0; i < this.grd.Rows.Count - 1; i++)
            {
                this.grd.Rows[i].Cells["Seleziona"].Value = false;
            }



        }







        private void btnDuplica_Click(object sender, EventArgs e)
        {
            // Moving focus away and calling EndEdit commits a checkbox still in edit, so the loop
            // below reads its new value.
            radMenu.Focus();
            grd.EditorManager.EndEdit();
            bool Almeno_duno_in_errore = false;
            for (int i = 0; i < this.grd.Rows.Count; i++)
            {
                // A null cell counts as unticked.
                if (grd.Rows[i].Cells["Seleziona"].Value != null && (bool)grd.Rows[i].Cells["Seleziona"].Value == true)
                {

                    // DataBoundItem is the company object from the bound collection, and its
                    // Codice is the destination.
                    string CodiceDestinazione = ((Lanveren.BusinessObject.GestoreFramework.ClsASZalveNixAnagrafiDitte)grd.Rows[i].DataBoundItem).Codice;

                    string Result_Err = "";

                    // A failure only sets the flag, so the remaining ticked rows are still
                    // processed.
                    bool OK = Lanveren.BusinessObject.GestoreFramework.ClsASZalveNixAnagrafiDitte.DuplicaDatiPec(CodiceOrigine, CodiceDestinazione,out Result_Err);
                    if (!OK)
                    {
                        string Messaggio = " Duplicazione Origine: '" + CodiceOrigine + "' in Destinazione: '" + CodiceDestinazione + "' Err:" + Result_Err;
                        Almeno_duno_in_errore = true;
                    }

                }

            }


            // One message is shown for the whole run. With nothing ticked the flag stays false, so
            // the success message appears and the form closes.
            if (Almeno_duno_in_errore)
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.dont_duplicate_Pec,
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.ERRORE);


            }
            else
            {
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.Duplicazione_riuscita,
                    Lanveren.BusinessObject.Utilities.Utility.enumErrorType.INFORMAZIONE);


              
                this.Close();
            }


        }




        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }




        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            this.radMenu.Focus();

            foreach (GridViewRowInfo rowInfo in this.grd.Rows)
            {
                // Unlike Load, this sets every row, the last one included.
                rowInfo.Cells["Seleziona"].Value = true;

            }



        }

        private void btnDeSeleziona_Click(object sender, EventArgs e)
        {
            this.radMenu.Focus();
            foreach (GridViewRowInfo rowInfo in this.grd.Rows)
            {
                rowInfo.Cells["Seleziona"].Value = false;

            }

        }





        /// <summary>
        /// Writes the edited value back into its cell, and any exception is discarded so editing
        /// can continue.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                grd.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = e.Value;
            }
            catch (Exception)
            {
            }

        }



    }
}

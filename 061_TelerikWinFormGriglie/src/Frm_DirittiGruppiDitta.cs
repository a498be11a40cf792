/*
 * Shows a list of group–company permission records in a grid, where the user edits read and write
 * flags row by row or for all rows at once, then saves. Callers must pass the list, the group or
 * company code and the call origin through the public setters before the form loads, because Load
 * binds the list and the column setup reads the origin. The origin picks which column is hidden,
 * sorted and read-only, which title appears, and which save and reload routine runs. The bulk
 * tools rebuild a new list from the grid rows, change one flag on every entry, and rebind it in
 * place of the old list. The window size is restored for the current login on load and stored
 * again on close.
 */
#region .NET's Class 
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
#endregion .NET's Class 
#region Project's Class 
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
#endregion Project's Class 

namespace TelerikWinFormGriglie
{
    public partial class Frm_DirittiGruppiDitta : VELTADEX_RadForm
    {
        #region Variabili
        /// <summary>
        /// List bound to the grid and handed to the save routine; ReloadGrid and the bulk tools
        /// replace it, so after a bulk change it holds the list rebuilt from the grid rather than
        /// the caller's list.
        /// </summary>
        private List<ClsDirittiGruppiDitta> listaDirittiGruppiDitta;
        /// <summary>
        /// Used for the title and as the key for saving and reloading only when the origin is
        /// Gruppo; codDitta plays the same role for the Ditta origin.
        /// </summary>
        private string codGruppo;
        private string codDitta;
        /// <summary>
        /// Format strings with a {0} placeholder, loaded in InitializeDesignComponent and filled
        /// with the code in ImpostazioniGriglia.
        /// </summary>
        private string lblGruppo;
        private string lblDitta;
        /// <summary>
        /// When this matches neither Gruppo nor Ditta, ImpostazioniGriglia, Salva and ReloadGrid
        /// skip all of their origin-specific steps.
        /// </summary>
        private ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte provenienzaChiamata;
        #endregion Variabili

        #region Setters
        /// <summary>
        /// Passaggio lista diritti gruppi - ditta alla maschera.
        /// </summary>
        /// <param name="list"></param>
        public void SetListaDirittiGruppiDitta(List<ClsDirittiGruppiDitta> list)
        {
            // The reference is stored as given, so the grid binds directly to the caller's list
            // objects.
            this.listaDirittiGruppiDitta = list;
        }

        /// <summary>
        /// Indica la provenienza della chiamata della maschera.
        /// </summary>
        /// <param name="provChiamata"></param>
        /// <returns></returns>
        public ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte Provenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte provChiamata)
        {
            // Sets and returns the same value; it must be called before the form loads, since the
            // column layout chosen in Load depends on it.
            provenienzaChiamata = provChiamata;
            return provenienzaChiamata;
        }

        /// <summary>
        /// Passaggio codice del gruppo alla maschera.
        /// </summary>
        public void PassaGruppo(string gruppo)
        {
            this.codGruppo = gruppo;
        }

        /// <summary>
        /// Passaggio codice della ditta alla maschera.
        /// </summary>
        public void PassaCodiceDitta(string codiceDitta)
        {
            this.codDitta = codiceDitta;
        }
        #endregion Setters

        /// <summary>
        /// Read in Load to restore the saved window size; the close handler writes through its own
        /// instance with the same key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #region constructor
        public Frm_DirittiGruppiDitta()
        {
            try
            {
                // The designer controls must exist before InitializeDesignComponent assigns their
                // texts.
                InitializeComponent();
                InitializeDesignComponent();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        #endregion constructor

        #region Initialize Design Component
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Texts are looked up by key through GetMsg; the two labels are kept as format
                // strings and applied only once the origin is known.
                this.lblGruppo = GetMsg("BBD78A91-C090-496C-AA95-3E207B16D696");//";Permessi per il gruppo: {0}";
                this.lblDitta = GetMsg("369478A3-AFA7-45CC-BD7F-1EF2401566C5");//";Permessi per la ditta: {0}";

                // This title stays only when the origin matches neither value, as
                // ImpostazioniGriglia replaces it otherwise.
                this.Text = GetMsg("04AA9800-0CDB-4456-A5EB-23E1F43FE931");//Diritti gruppi - ditta

                #region Voci Sub Menu

                rdmDeselezionaLettura.Text = GetMsg("E4281CD5-AE23-4DAB-B1C7-B5173D971C65");
                rdmDeselezionaScrittura.Text = GetMsg("74A5E577-CC50-499C-9C50-718DA5DB80CC");
                rdmSelezionaLettura.Text = GetMsg("E84587C6-C3D6-4A7A-974B-C55AAA7130B8");
                rdmSelezionaScrittura.Text = GetMsg("D983956F-B08F-4883-8343-D643F6EA9F6C");
                #endregion Voci Sub Menu
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }
        #endregion Initialize Design Component

        #region Frm_DirittiGruppi - Gestione eventi della maschera


        /// <summary>
        /// Chiusura della maschera.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_DirittiGruppi_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                ClsRecent rec = new ClsRecent();

                // Size is saved as width and height joined by '#', so a 692 by 367 window is
                // stored as "692#367" for the current login.
                rec.AggiornaRecent(ClsFramework.Login, "FORM_DIRITTIGRUPPIDITTA", Width.ToString() + "#" + Height.ToString());
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_DirittiGruppi_FormClosed");
            }
        }

        private void Frm_DirittiGruppo_Load(object sender, EventArgs e)
        {
            try
            {
                int iWidth, iHeight;
                // The saved size is applied only when GetRecent reports one; otherwise the
                // designer size is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_DIRITTIGRUPPIDITTA", out iWidth, out iHeight))
                {
                    Width = iWidth;
                    Height = iHeight;
                    // Recentres because the start position was computed for the old size before
                    // Width and Height changed.
                    CenterToScreen();
                }
                // The Count check skips column setup when binding produced no columns, for example
                // when no list was passed.
                grd.DataSource = listaDirittiGruppiDitta;
                if (grd.Columns.Count > 0)
                {
                    ImpostazioniGriglia();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Frm_DirittiGruppo_Load");

            }
        }
        #endregion Frm_DirittiGruppi - Gestione eventi della maschera

        #region Test
        /// <summary>
        /// Click buttone salva - Salva i diritti gruppi - ditta.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Salva handles its own exceptions, so the form closes after this call even when
                // saving reported an error.
                Salva();
                base.Close();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "btnSalva_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        /// <summary>
        /// Click buttone ripristina - Ricarica la griglia e ripristina la situazione dei diritti gruppi - ditta.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                // Reloads from the business layer by code, so unsaved edits and bulk changes in
                // the grid are discarded.
                ReloadGrid(grd);
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "rdmRipristina_Click");
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #region Strumenti per massivi
        /// <summary>
        /// Click buttone deseleziona lettura.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmDeselezionaLettura_Click(object sender, EventArgs e)
        {
            // The column name passed here must match exactly the literal that FlagPermessi
            // compares against.
            FlagPermessi("Lettura", false);
        }

        /// <summary>
        /// Click buttone seleziona lettura.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmSelezionaLettura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Lettura", true);
        }

        /// <summary>
        /// Click buttone deseleziona scrittura.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmDeselezionaScrittura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Scrittura", false);
        }

        /// <summary>
        /// Click buttone seleziona scrittura.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmSelezionaScrittura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Scrittura", true);
        }
        #endregion Strumenti per massivi

        /// <summary>
        /// Click buttone quit - Chiude la maschera.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rdmQuit_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which stores the current size for the next opening.
            this.Close();
        }
        #endregion Test
        #region Metodi

        /// <summary>
        /// Impostazioni della griglia.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                // With the Gruppo origin each row is one company for a fixed group, so the group
                // column is hidden and the company column is read-only and sorted.
                if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Gruppo)
                {
                    grd.Columns["CodGruppo"].IsVisible = false;
                    grd.Columns["CodiceDitta"].HeaderText = "Ditta";
                    grd.Columns["ConservazioneSost"].HeaderText = "Conservazione sost.";

                    grd.Columns["CodiceDitta"].Width = 300;
                    grd.Columns["CodiceDitta"].ReadOnly = true;
                    grd.Columns["Lettura"].Width = 100;
                    grd.Columns["Scrittura"].Width = 100;
                    grd.Columns["ConservazioneSost"].Width = 150;

                    SortDescriptor sort = new SortDescriptor();
                    sort.PropertyName = "CodiceDitta";
                    sort.Direction = ListSortDirection.Ascending;
                    grd.SortDescriptors.Add(sort);

                    // A label such as "...{0}" with codGruppo "G1" yields a title ending in "G1".
                    this.Text = string.Format(lblGruppo, codGruppo);
                    btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }
                else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Ditta)
                {
                    // Mirror of the Gruppo branch: rows are groups for a fixed company, so the
                    // company column is hidden and the group column is read-only and sorted.
                    grd.Columns["CodiceDitta"].IsVisible = false;
                    grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    grd.Columns["CodGruppo"].ReadOnly = true;
                    grd.Columns["ConservazioneSost"].HeaderText = "Conservazione sost.";

                    grd.Columns["CodGruppo"].Width = 300;
                    grd.Columns["Lettura"].Width = 100;
                    grd.Columns["Scrittura"].Width = 100;
                    grd.Columns["ConservazioneSost"].Width = 150;

                    SortDescriptor sort = new SortDescriptor();
                    sort.PropertyName = "CodGruppo";
                    sort.Direction = ListSortDirection.Ascending;
                    grd.SortDescriptors.Add(sort);

                    this.Text = string.Format(lblDitta, codDitta);
                    btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ImpostazioniGriglia");
            }
        }


        /// <summary>
        /// salva sulla lista dei diritti in base alla disposizione.
        /// </summary>
        private void Salva()
        {
            try
            {
                // Commits the cell still being edited so its value reaches the bound list before
                // it is saved.
                ClsWinFormGriglie.EndEditor(grd);

                if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Gruppo)
                {
                    // The list is saved under the group code for the Gruppo origin and under the
                    // company code for the Ditta origin.
                    ClsDirittiGruppiDitta.SetDirittiGruppoDittaDaGruppi(listaDirittiGruppiDitta, codGruppo);
                }
                else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Ditta)
                {
                    ClsDirittiGruppiDitta.SetDirittiGruppoDittaDaDitta(listaDirittiGruppiDitta, codDitta);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "Salva");
            }
        }

        /// <summary>
        /// Ricarica la griglia in base alla provenienza della chiamata.
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid)
        {
            if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Ditta)
            {
                // Exceptions here are not caught locally; rdmRipristina_Click reports them.
                listaDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaDitta(codDitta);
                grid.DataSource = listaDirittiGruppiDitta;
            }
            else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Gruppo)
            {
                listaDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(codGruppo);
                grid.DataSource = listaDirittiGruppiDitta;
            }

            // Column layout and title are reapplied after every rebind, whichever origin ran.
            ImpostazioniGriglia();
        }

        /// <summary>
        /// Ricarica la griglia a partire dalla lista dei diritti passata come parametro.
        /// </summary>
        /// <param name="grid"></param>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiGruppiDitta> lstDirittiGruppi)
        {
            try
            {
                // Replacing the field means the next Salva saves this list instead of the one
                // passed by the caller.
                listaDirittiGruppiDitta = lstDirittiGruppi;
                grid.DataSource = listaDirittiGruppiDitta;

                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "ReloadGrid");
            }
        }

        public void ReloadGrid(RadGridView grid, List<ClsDirittiDitta> lstDirittiDitta)
        {
            // The field is left unchanged, so Salva still saves listaDirittiGruppiDitta;
            // ImpostazioniGriglia looks columns up by name, so this element type needs the same
            // five property names.
            grid.DataSource = lstDirittiDitta;
            ImpostazioniGriglia();
        }

        /// <summary>
        /// Seleziona o deseleziona l'intera colonna indicando i diritti da modificare.
        /// </summary>
        /// <param name="permesso"></param>
        /// <param name="bSeleziona"></param>
        public void FlagPermessi(string permesso, bool bSeleziona)
        {
            // Works on new objects built from the grid rows; null means reading the rows failed
            // and the grid is left as it was.
            List<ClsDirittiGruppiDitta> lstGruppi = GetListaGruppiByGrid(grd);
            if (lstGruppi == null)
            {
                return;
            }
            // Any permesso other than the two literals leaves every entry unchanged, but the grid
            // is still rebound.
            for (int i = 0; i < lstGruppi.Count; i++)
            {
                if (permesso.Equals("Scrittura"))
                {
                    lstGruppi[i].Scrittura = bSeleziona;
                }

                if (permesso.Equals("Lettura"))
                {
                    lstGruppi[i].Lettura = bSeleziona;
                }
            }
            // Rebinding makes the rebuilt list the form's list, which is how the bulk change
            // reaches Salva.
            ReloadGrid(grd, lstGruppi);
        }

        /// <summary>
        /// Ritorna la lista nella griglia.
        /// </summary>
        /// <param name="grd"></param>
        /// <returns></returns>
        private List<ClsDirittiGruppiDitta> GetListaGruppiByGrid(RadGridView grd)
        {
            try
            {
                List<ClsDirittiGruppiDitta> lst = new List<ClsDirittiGruppiDitta>();
                // Each cell is read by column name; a null value in any of the five cells throws
                // on ToString or the bool cast, which the catch below turns into a null result.
                foreach (GridViewRowInfo rw in grd.Rows)
                {
                    ClsDirittiGruppiDitta g = new ClsDirittiGruppiDitta(this);
                    g.CodGruppo = rw.Cells["CodGruppo"].Value.ToString();
                    g.CodiceDitta = rw.Cells["CodiceDitta"].Value.ToString();
                    g.ConservazioneSost = (bool)rw.Cells["ConservazioneSost"].Value;
                    g.Lettura = (bool)rw.Cells["Lettura"].Value;
                    g.Scrittura = (bool)rw.Cells["Scrittura"].Value;
                    lst.Add(g);
                }
                return lst;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "GetListaGruppiByGrid");
                return null;
            }
        }

        /// <summary>
        /// Evento change del valore della cella: se viene selezionata la scrittura, viene selezionata automaticamente anche la lettura.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            // Only with the Gruppo origin: after any cell change in a row whose Scrittura is true,
            // Lettura is forced to true, so ticking Scrittura also ticks Lettura, while unticking
            // Scrittura leaves Lettura as it is.
            if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Gruppo)
            {
                if ((e.Value != null) &&
                    e.Row.Cells["Scrittura"] != null &&
                    e.Row.Cells["Scrittura"].Value != null &&
                    Convert.ToBoolean(e.Row.Cells["Scrittura"].Value))
                {
                    e.Row.Cells["Lettura"].Value = true;
                }
            }
        }

        #endregion Metodi
    }
}

/*
 * Lets the user choose which fields of a base table go into a category, by ticking rows in a grid.
 * A caller sets the starting data with SetTabellaBase and SetCategoria, shows the form, and after
 * it closes reads the result with GetTabellaBase and GetGruppo. The constructor loads the table
 * combo. Picking a table stores its code in iCodiceTabellaBaseCorrente and rebuilds the grid
 * through ReloadGrid, which fills the data (ValorizzaDataSource) and then lays out the columns
 * (ImpostazioniGrigliaTabelleBase). The ticks start from either the primary-key fields or an
 * existing group of the category. Edits to the selection column set beffettuateModifiche, and
 * changing the group asks for confirmation while that flag is set.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Collections.Generic;
using Telerik.WinControls.UI;
using TelerikData;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI.Data;

namespace TelerikWinFormGriglie
{
    public partial class Frm_SceltaCampiPerCategoria : VELTADEX_RadForm
    {
        /// <summary>
        /// Hides the base class's constant of the same name with this form's own class name.
        /// </summary>
        private new const string NomeClasse = "Frm_SceltaCampiPerCategoria";
        #region pragma

        /// <summary>
        /// Code of the base table picked in cmbTabellaBase; it stays 0 until the user picks a table
        /// whose value is not "0".
        /// </summary>
        int iCodiceTabellaBaseCorrente = 0;
        /// <summary>
        /// Set only when a cell of the selection column finishes editing, and cleared only when the
        /// user confirms a group change.
        /// </summary>
        bool beffettuateModifiche = false;

        /// <summary>
        /// Default instance, replaced by SetTabellaBase; the constructor sets senderPerGestore on
        /// this default before any replacement.
        /// </summary>
        private ClsTabellaBase clsTabBase = new ClsTabellaBase();
        private ClsCategoria clsCategoria = new ClsCategoria();

        /// <summary>
        /// Stores and restores the window size under the login and the
        /// "FORM_SCELTA_CAMPI_TABELLABASE" key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Filled by InitializeDesignComponent and used as the table combo's NullText, so it must
        /// be set before LoadComboTabellaBase runs.
        /// </summary>
        private string MSG_CMB_SELEZIONA;
        #endregion
        /// <summary>
        /// Imposta tabellabase
        /// Set di visibile necessario per usare properties
        /// </summary>
        /// <param name="tabBase"></param>
        public void SetTabellaBase(ClsTabellaBase tabBase)
        {
            this.clsTabBase = tabBase;
        }
        /// <summary>
        /// Imposta categoria
        /// Set di visibile necessario per usare properties
        /// </summary>
        /// <param name="clsCat"></param>
        public void SetCategoria(ClsCategoria clsCat)
        {
            this.clsCategoria = clsCat;
        }
        /// <summary>
        /// Ritorna il gruppo selezionato/null altrimenti
        /// </summary>
        /// <returns></returns>
        public int? GetGruppo()
        {
            // A value that Convert.ToInt32 rejects is treated the same as no selection and gives
            // null.
            try
            {
                if (cmbGruppo.SelectedValue == null)
                    return null;
                else return Convert.ToInt32(cmbGruppo.SelectedValue);
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Ritorna la tabella base a seguito dell'utilizzo della maschera GetTabellaBase
        /// NB: Necessario fare dopo l'utilizzo della maschera per come fa fatto il recupero 
        /// </summary>
        /// <returns>ClsTabellaBase</returns>
        public ClsTabellaBase GetTabellaBase()
        {
            // Reads the grid directly, so it must be called after the form has closed but while
            // the grid still holds the user's ticks.
            try
            {
                List<CorpoTabellaBase> lstCampiTabellaSelezionatiVisibili = new List<CorpoTabellaBase>();
                List<CorpoTabellaBase> lstCampiTabellaSelezionatiNonVisibili = new List<CorpoTabellaBase>();
                // CorpoTB is replaced only when the helper succeeds and at least one row came
                // back. With nothing ticked (for example after Chiudi, which unticks every row)
                // the caller's original field list is left as it was.
                if (GetListaCampiTabellaSelezionati(out lstCampiTabellaSelezionatiVisibili, out lstCampiTabellaSelezionatiNonVisibili))
                {
                    if (lstCampiTabellaSelezionatiVisibili.Count > 0 || lstCampiTabellaSelezionatiNonVisibili.Count > 0)
                    {
                        clsTabBase.CorpoTB = lstCampiTabellaSelezionatiVisibili;
                        clsTabBase.CorpoTBNonVisibili = lstCampiTabellaSelezionatiNonVisibili;
                    }
                }

                // The header is always rebuilt with only the current code, so if no table was
                // picked the caller gets Codice 0.
                clsTabBase.TestataTB = new TestaTabellaBase { Codice = iCodiceTabellaBaseCorrente };
                return clsTabBase;

            }
            catch (Exception ex)
            {
                // Any failure is logged and the caller receives null instead of a partial table.
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Metodo che ritorna la lista dei campi selezionati nella grid
        /// </summary>
        /// <param name="lstCampiVisibili">Out : lista dei campi tabella base selezionati presi dalla grid</param>
        /// <param name="lstCampiNotVisibili">Out : lista dei campi tabella base non visibili</param>
        /// <returns>true se tutto è andato a buon fine</returns>
        private bool GetListaCampiTabellaSelezionati(out List<CorpoTabellaBase> lstCampiVisibili, out List<CorpoTabellaBase> lstCampiNotVisibili)
        {
            // Builds the two out lists locally and assigns them only after the loop, so a failure
            // part-way through sets both to null rather than leaving partial lists.
            try
            {
                List<CorpoTabellaBase> lstCampiVisibiliIn = new List<CorpoTabellaBase>();
                List<CorpoTabellaBase> lstCampiNotVisibiliIn = new List<CorpoTabellaBase>();

                for (int i = 0; i < grd.Rows.Count; i++)
                {
                    // Rows never ticked in a group-based load keep a null value, so the null check
                    // comes before the conversion.
                    if( grd.Rows[i].Cells["chkSelezionato"].Value != null && Convert.ToBoolean(grd.Rows[i].Cells["chkSelezionato"].Value))
                    {
                        // If the row cannot be converted, the helper returns null, the next line
                        // throws, and the catch below makes the whole method return false.
                        CorpoTabellaBase clsCampoTabellaSelezionato = GetCampoTabellaByGrid(grd.Rows[i]);
                        // Every field picked here is forced to non-unique, whatever the table
                        // definition says.
                        clsCampoTabellaSelezionato.Univoco = "N";
                        lstCampiVisibiliIn.Add(clsCampoTabellaSelezionato);
                    }
                }

                lstCampiVisibili = lstCampiVisibiliIn;
                lstCampiNotVisibili = lstCampiNotVisibiliIn;

                return true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                lstCampiVisibili = null;
                lstCampiNotVisibili = null;
                return false;
            }
        }

        /// <summary>
        /// Copies one grid row into a CorpoTabellaBase by column name. The description comes from
        /// the editable txtDescrizioneCategoria column, so the user's edited text is what gets
        /// saved.
        /// </summary>
        private CorpoTabellaBase GetCampoTabellaByGrid(GridViewRowInfo gridViewRowInfo)
        {
            try
            {
                // Only Metadato tolerates a null cell. A null in any other cell, or a Lunghezza
                // outside the Int16 range (above 32767, for example), throws, is logged, and makes
                // this return null.
                return new CorpoTabellaBase
                {
                    Autoincrementante = gridViewRowInfo.Cells["Autoincrementante"].Value.ToString(),
                    ChiavePrimaria = gridViewRowInfo.Cells["ChiavePrimaria"].Value.ToString(),
                    CodCampo = Convert.ToInt32(gridViewRowInfo.Cells["CodCampo"].Value),
                    CodTabella = Convert.ToInt32(gridViewRowInfo.Cells["CodTabella"].Value),
                    DescrizioneCategoria = gridViewRowInfo.Cells["txtDescrizioneCategoria"].Value.ToString(),
                    Lunghezza = Convert.ToInt16(gridViewRowInfo.Cells["Lunghezza"].Value),
                    Metadato = gridViewRowInfo.Cells["Metadato"].Value != null ? gridViewRowInfo.Cells["Metadato"].Value.ToString() : null,
                    Nome = gridViewRowInfo.Cells["Nome"].Value.ToString(),
                    Obbligatorio = gridViewRowInfo.Cells["Obbligatorio"].Value.ToString(),
                    Posizione = Convert.ToInt32(gridViewRowInfo.Cells["Posizione"].Value),
                    Tipo = gridViewRowInfo.Cells["Tipo"].Value.ToString(),
                    Univoco = gridViewRowInfo.Cells["Univoco"].Value.ToString(),
                    ValDefault = gridViewRowInfo.Cells["ValDefault"].Value.ToString(),
                    Visibile = gridViewRowInfo.Cells["Visibile"].Value.ToString()
                };
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        public Frm_SceltaCampiPerCategoria()
        {
            // The order matters: messages are loaded before the table combo so that its NullText
            // is already filled.
            try
            {
                clsTabBase.senderPerGestore = this;
                this.InitializeComponent();
                InitializeDesignComponent();
                // Fills the table combo; the grid stays empty until the user picks a table.
                LoadComboTabellaBase();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Imposta le etichette multilingua dei componenti
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The finally block restores the cursor even when a message lookup fails and the
            // method returns early.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each label text is looked up by a fixed message key through the base form.
                this.Text = base.GetMsg("F243F486-9D44-4333-B123-7222530310AA");
                lblTabellaBase.Text = base.GetMsg("85E5CA00-B8BB-430C-A6DE-E094D16782A3");
                rdmSeleziona.Text = base.GetMsg("459D0473-8325-4670-B195-F2D1606CDCD4");
                rdmDeseleziona.Text = base.GetMsg("64434C1E-5453-47E4-9B36-6E800AB4C571");
                MSG_CMB_SELEZIONA = base.GetMsg("5581E966-E4B9-4703-A361-03798BE79304");
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
                return;
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Data comes first because the layout step refers to the three unbound columns that
        /// ValorizzaDataSource adds.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            try
            {
                ValorizzaDataSource(grid);
                ImpostazioniGrigliaTabelleBase(grid);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Imposta il datasource di quella tabella
        /// </summary>
        /// <param name="grid"></param>
        public void ValorizzaDataSource(RadGridView grid)
        {
            try
            {
                // Rebinds to the non-system fields of the current table, which resets every row's
                // cell values.
                grid.DataSource = clsTabBase.GetAllNoSistemaByCodice(iCodiceTabellaBaseCorrente);

                // The three unbound columns are removed before being added again, so each reload
                // ends with exactly one column of each name.
                grid.Columns.Remove("txtDescrizioneCategoria");
                grid.Columns.Remove("chkSelezionato");
                grid.Columns.Remove("chkChiavePrimaria");

                GridViewTextBoxColumn txtDescrizioneCategoria = new GridViewTextBoxColumn();
                txtDescrizioneCategoria.FieldName = "txtDescrizioneCategoria";
                grd.Columns.Add(txtDescrizioneCategoria);

                GridViewCheckBoxColumn chkSelezionato = new GridViewCheckBoxColumn();
                chkSelezionato.FieldName = "chkSelezionato";
                grd.Columns.Add(chkSelezionato);

                GridViewCheckBoxColumn chkChiavePrimaria = new GridViewCheckBoxColumn();
                chkChiavePrimaria.FieldName = "chkChiavePrimaria";
                grd.Columns.Add(chkChiavePrimaria);

                // For each row, the description starts as the field name, and the key checkbox is
                // ticked when ChiavePrimaria is "S".
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["txtDescrizioneCategoria"].Value = grid.Rows[i].Cells["Nome"].Value;
                    grid.Rows[i].Cells["chkChiavePrimaria"].Value = grid.Rows[i].Cells["ChiavePrimaria"].Value.ToString() == "S" ? true : false;
                    // With no group chosen, only the key fields start ticked. The table handler
                    // clears the group before reloading to get this default.
                    if (cmbGruppo.SelectedValue == null)
                    {
                        grid.Rows[i].Cells["chkSelezionato"].Value = grid.Rows[i].Cells["ChiavePrimaria"].Value.ToString() == "S" ? true : false;
                    }
                    else
                    {
                        // Otherwise a row is ticked only when the category body has an entry with
                        // the same group, field and table codes. For example, with group 3
                        // selected, a row with CodCampo 12 and CodTabella 5 is ticked only if
                        // CorpoCAT holds {CodGruppo 3, CodCampo 12, CodTabella 5}. All other rows
                        // keep a null value.
                        if (clsCategoria.CorpoCAT.Find(c => Convert.ToInt32(c.CodGruppo)
                                                                    == Convert.ToInt32(cmbGruppo.SelectedValue)
                                                            && c.CodCampo == Convert.ToInt32(grid.Rows[i].Cells["CodCampo"].Value)
                                                            && c.CodTabella == Convert.ToInt32(grid.Rows[i].Cells["CodTabella"].Value)) != null)

                        {
                            grid.Rows[i].Cells["chkSelezionato"].Value = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Imposta la visibilità dei campi sulla grid    
        /// </summary>
        /// <param name="grid"></param>
        public void ImpostazioniGrigliaTabelleBase(RadGridView grid)
        {
            // Hides every bound column except Nome. A column missing from the data source throws
            // here, and all the settings after that point are skipped.
            try
            {
                grid.Columns["Tipo"].IsVisible = false;
                grid.Columns["ChiavePrimaria"].IsVisible = false;
                grid.Columns["Univoco"].IsVisible = false;
                grid.Columns["Visibile"].IsVisible = false;
                grid.Columns["Autoincrementante"].IsVisible = false;
                grid.Columns["Metadato"].IsVisible = false;
                grid.Columns["CodTabella"].IsVisible = false;
                grid.Columns["CodCampo"].IsVisible = false;
                grid.Columns["Posizione"].IsVisible = false;
                grid.Columns["Obbligatorio"].IsVisible = false;
                grid.Columns["Lunghezza"].IsVisible = false;
                grid.Columns["DescrizioneCategoria"].IsVisible = false;
                grid.Columns["ValDefault"].IsVisible = false;
                grid.Columns["ValorePerAlimenta"].IsVisible = false;

                // Only the description and the selection tick can be edited; the name and the key
                // flag are display-only.
                grid.Columns["Nome"].ReadOnly = true;
                grid.Columns["txtDescrizioneCategoria"].ReadOnly = false;
                grid.Columns["chkChiavePrimaria"].ReadOnly = true;
                grid.Columns["chkSelezionato"].ReadOnly = false;

                grid.Columns["chkSelezionato"].HeaderText = "Selezionato";
                grid.Columns["chkChiavePrimaria"].HeaderText = "Chiave Primaria";
                grid.Columns["txtDescrizioneCategoria"].HeaderText = "Descrizione";

                grid.Columns["Nome"].Width = 100;
                grid.Columns["txtDescrizioneCategoria"].Width = 150;
                grid.Columns["chkChiavePrimaria"].Width = 100;
                grid.Columns["chkSelezionato"].Width = 100;
                // The columns are moved one after another, so each later move depends on the
                // positions left by the earlier ones. The result is Nome, description, key and
                // selection at positions 1 to 4.
                grid.Columns.Move(grid.Columns["Nome"].Index, 1);
                grid.Columns.Move(grid.Columns["txtDescrizioneCategoria"].Index, 2);
                grid.Columns.Move(grid.Columns["chkChiavePrimaria"].Index, 3);
                grid.Columns.Move(grid.Columns["chkSelezionato"].Index, 4);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the user picks a base table, and also when the constructor clears the
        /// selection to -1, in which case only the row clearing at the end applies.
        /// </summary>
        private void cmbTabellaBase_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                if (cmbTabellaBase.SelectedValue != null && cmbTabellaBase.SelectedIndex != -1)
                {
                    Cursor.Current = Cursors.WaitCursor;

                    // A value of "0" is ignored entirely, so the current code and the grid stay as
                    // they were.
                    if (cmbTabellaBase.SelectedValue != null && !cmbTabellaBase.SelectedValue.ToString().Equals("0"))
                    {
                        iCodiceTabellaBaseCorrente = Convert.ToInt32(cmbTabellaBase.SelectedValue);

                        //Verifico se esiste almeno un record in Corpo associato alla tabella
                        if (!clsCategoria.EsisteTabellaBaseInCorpo(iCodiceTabellaBaseCorrente))
                        {
                            // The group is cleared before the reload so that ValorizzaDataSource
                            // takes the key-only branch.
                            cmbGruppo.SelectedValue = null;
                            ReloadGrid(grd);
                            //1.Nascondi cmbGruppo
                            cmbGruppo.Visible = false;
                        }
                        else if (ClsMessaggioCustom.showOptionSiNo(enumErrore.SceltaCampiGriglia, cmbTabellaBase.SelectedText.ToString()) == DialogResultBF.Yes)
                        {
                            cmbGruppo.SelectedValue = null;
                            ReloadGrid(grd);
                            cmbGruppo.Visible = false;
                        }
                        else
                        {
                            //2.Filtra cmbGruppo per tabella selezionata nella cmbTabellaBase
                            cmbGruppo.Visible = true;
                            // On No, the group combo is refilled with the groups this table has in
                            // the category. Binding the groups can itself raise cmbGruppo's change
                            // events before the explicit reload below.
                            List<GruppoTabellaBase> lstGruppi = clsCategoria.DistinctGruppiByTabellaBase(iCodiceTabellaBaseCorrente);
                            LoadComboGruppo(lstGruppi);

                            ReloadGrid(grd);
                        }
                        // Puts the grid on its first row after any reload path.
                        grd.GridNavigator.SelectFirstRow();
                        System.Windows.Forms.Cursor.Current = Cursors.Default;
                    }


                }
                // A cleared selection empties the grid instead of reloading it.
                if (cmbTabellaBase.SelectedIndex == -1)
                {
                    grd.Rows.Clear();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads only when both a table and a group are set, so the table handler clearing the
        /// group to null does not cause an extra reload here.
        /// </summary>
        private void cmbGruppo_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (cmbTabellaBase.SelectedValue != null && cmbGruppo.SelectedValue != null)
            {
                ReloadGrid(grd);
            }
        }

        /// <summary>
        /// Saves the closing size so the next Load can restore it.
        /// </summary>
        private void Frm_SceltaCampiPerCategoria_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_SCELTA_CAMPI_TABELLABASE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Before any table is picked, shows the fields passed in through SetTabellaBase, then
        /// restores and centers a previously saved window size.
        /// </summary>
        private void Frm_SceltaCampiPerCategoria_Load(object sender, EventArgs e)
        {
            try
            {
                grd.DataSource = clsTabBase.CorpoTB;
                // The column settings are applied only when binding produced columns, since
                // ImpostazioniGriglia looks up ValorePerAlimenta by name.
                if (grd.Columns.Count > 0)
                {
                    ImpostazioniGriglia();
                }
                int iWidthFnew;
                int iHeightFnew;
                if (rec.GetRecent(ClsFramework.Login, "FORM_SCELTA_CAMPI_TABELLABASE", out iWidthFnew, out iHeightFnew))
                {
                    this.Width = iWidthFnew;
                    this.Height = iHeightFnew;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebinding discards every tick and description edit, so after closing, GetTabellaBase
        /// reads the default or group-based selection.
        /// </summary>
        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            ReloadGrid(grd);
            this.Close();
        }

        private void rdmDeseleziona_Click(object sender, EventArgs e)
        {
            FlagSeleziona(false);
        }

        private void rdmSeleziona_Click(object sender, EventArgs e)
        {
            FlagSeleziona(true);
        }

        /// <summary>
        /// Checks the primary key against the ticked fields before closing; if the check throws,
        /// the error is logged and the form still closes.
        /// </summary>
        private void rdmSaveQuit_Click(object sender, EventArgs e)
        {
            try
            {
                // Moves the grid's current row before reading the cells, as the group-change
                // handler also does.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                //Control chiave primaria selezionato
                bool bFlag = false;
                bool bFlagAlmenoUnCampoSelezioato = false;
                bool bChiaveIncompleta = false;
                // bFlag keeps the tick of the last key row seen, and bChiaveIncompleta records
                // whether any key row is unticked.
                foreach (GridViewDataRowInfo row in grd.Rows)
                {
                    if (Convert.ToBoolean(row.Cells["chkChiavePrimaria"].Value))
                    {
                        bFlag = Convert.ToBoolean(row.Cells["chkSelezionato"].Value);
                        // Example: key rows A (ticked) and B (unticked) and field C (ticked) end
                        // with bFlag false and bChiaveIncompleta true, so closing is blocked. A
                        // table with no key rows and one ticked field also blocks, because bFlag
                        // stays false.
                        bChiaveIncompleta |= !bFlag;
                    }
                    else if (Convert.ToBoolean(row.Cells["chkSelezionato"].Value))
                    {
                        bFlagAlmenoUnCampoSelezioato = true;
                    }
                }
                // Closing is blocked only when a non-key field is ticked and the key, or a part of
                // it, is not. With nothing ticked, or only the key ticked, the window closes.
                if ((!bFlag || bChiaveIncompleta) && bFlagAlmenoUnCampoSelezioato)
                {
                    // The return keeps the form open so the user can fix the selection.
                    ClsException.GestException(enumErrore.SceltaCampiNoChiavePrimaria, enumErrorType.INFORMAZIONE);
                    return;
                }
            }
            catch (Exception err)
            {
                Utility.ClsException.GestException("Errore in inserimento nuova riga" + err.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            this.Close();
        }

        /// <summary>
        /// Unticks every row before closing, so GetTabellaBase finds nothing and keeps the caller's
        /// original field list.
        /// </summary>
        private void rdmQuit_Click(object sender, EventArgs e)
        {
            FlagSeleziona(false);
            this.Close();
        }

        /// <summary>
        /// Binds the base-table headers sorted by description, showing Descrizione and using Codice
        /// as the value.
        /// </summary>
        private void LoadComboTabellaBase()
        {
            try
            {
                TestaTabellaBase testaTab = new TestaTabellaBase();

                //Inizializzazione
                this.cmbTabellaBase.DropDownListElement.Focus();
                // Depends on InitializeDesignComponent having already filled MSG_CMB_SELEZIONA.
                this.cmbTabellaBase.NullText = MSG_CMB_SELEZIONA;
                this.cmbTabellaBase.DisplayMember = "Descrizione";
                this.cmbTabellaBase.ValueMember = "Codice";
                this.cmbTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
                // Clears the selection so the combo shows its NullText and no table is chosen
                // until the user picks one.
                this.cmbTabellaBase.SelectedItem = null;
                this.cmbTabellaBase.SelectedValue = null;
                this.cmbTabellaBase.SelectedIndex = -1;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the group combo's descriptions and uses Codice as its value. That value is what
        /// GetGruppo converts and what ValorizzaDataSource compares with CodGruppo.
        /// </summary>
        private void LoadComboGruppo(List<GruppoTabellaBase> lstGruppi)
        {
            try
            {
                this.cmbGruppo.Width = 200;
                this.cmbGruppo.DisplayMember = "Descrizione";
                this.cmbGruppo.ValueMember = "Codice";
                this.cmbGruppo.DataSource = lstGruppi;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used only at Load, for the grid bound to the caller's CorpoTB.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                this.grd.Columns["ValorePerAlimenta"].IsVisible = false;
                lblTabellaBase.Visible = true;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Imposta tutta la colonna delle voci selezionabili a TRUE o FALSE in tutto il dataTable
        ///                                                  (a secoda del parametro)
        /// </summary>
        /// <param name="bSeleziona"></param>
        public void FlagSeleziona(bool bSeleziona)
        {
            // Writes the tick directly rather than through a cell edit, so CellEndEdit does not
            // fire and beffettuateModifiche is left unchanged.
            try
            {
                for (int i = 0; i < grd.Rows.Count; i++)
                {
                    grd.Rows[i].Cells["chkSelezionato"].Value = bSeleziona;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only changes to the selection column count as unsaved changes; description edits do not.
        /// </summary>
        private void grd_CellEndEdit(object sender, Telerik.WinControls.UI.GridViewCellEventArgs e)
        {
            if (e.Column.Name == "chkSelezionato")
            {
                this.beffettuateModifiche = true;
            }
        }

        /// <summary>
        /// Runs before the group changes, while cancelling is still possible.
        /// </summary>
        private void cmbGruppo_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            ClsWinFormGriglie.MoveCursorToNextRow(grd);
            if (beffettuateModifiche)
            {
                // Unless the user confirms leaving without saving, the change is cancelled and the
                // grid keeps its current ticks; confirming clears the flag so the next change does
                // not ask again.
                if (ClsMessaggioCustom.showOptionSiNo(enumErrore.UscitaCambioDgvSenzaSalvare) != DialogResultBF.Yes)
                {
                    e.Cancel = true;
                    return;
                }
                else
                    beffettuateModifiche = false;
            }
        }
    }
}

/*
 * Shows the groups in a grid where they can be added, edited, deleted and saved, and opens dialogs
 * for the selected group's rights, file types, user links and settings copied from another group.
 * Load fills lstGruppi through GetGruppi and ReloadGrid binds it to grd. Leaving an edited row
 * raises grd_RowValidating, which builds a ClsGruppi from the row's cells, runs ValidaGruppo and
 * writes an error text on failure. Salva checks that text and writes the whole list. Each tool
 * handler reads the current row's CodGruppo into codGruppoCorrente and reloads gruppoCorrente with
 * GetByPk before calling its helper. Window size is stored on close and restored on load under
 * "FORM_GRUPPI".
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Gruppo : VELTADEX_RadForm
    {
        private const string NomeClasse = "Frm_Gruppo";

        //classi per l'interfaccia
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// The group the tool actions work on. Handlers replace it with GetByPk results, and
        /// validation and deletion replace it with objects built from grid cells, so its value
        /// depends on the last action.
        /// </summary>
        private ClsGruppi gruppoCorrente = new ClsGruppi();
        /// <summary>
        /// Receives the CodGruppo value of the current row from ValidaCampoCorrente in every tool
        /// handler.
        /// </summary>
        private string codGruppoCorrente = string.Empty;
        private ClsTipiFileGestiti tipiFileCorrenti = new ClsTipiFileGestiti();

        /// <summary>
        /// Filled by GetGruppi on load, used as the grid's DataSource, and passed whole to
        /// ClsGruppi.SetGruppi by Salva.
        /// </summary>
        private List<ClsGruppi> lstGruppi;
        /// <summary>
        /// These lists are reloaded just before a dialog opens and are handed to that dialog; the
        /// form keeps only the most recently loaded one.
        /// </summary>
        private List<ClsDirittiGruppi> lstDirittiGruppi;
        private List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta;
        private List<ClsTipiFileGestiti> lstTipiFileGestiti;
        private List<ClsAssociazioneGruppiUtenti> lstAssociazioneGruppiUtenti;
        /// <summary>
        /// Set to true by AnnullaModifiche and by a failed validation; grd_RowValidating sets it
        /// back to false before testing it.
        /// </summary>
        private bool bAnnullaModifiche;

        public Frm_Gruppo()
        {
            try
            {
                InitializeComponent();
                // Must run after InitializeComponent, because it overwrites the Text of menu items
                // that InitializeComponent creates.
                InitializeDesignComponent();

                // Gives the initial group object a reference to this form; objects later obtained
                // from GetByPk do not get it here, while grd_RowValidating sets it on the objects
                // it builds.
                gruppoCorrente.senderPerGestore = this;
            }
            catch (Exception ex)
            {
                // Errors are reported rather than thrown, so the form can still be created with
                // partly initialised controls.
                ClsException.GestException(ex, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Replaces designer captions with messages looked up by key through GetMsg. Save, New row,
        /// Restore, Delete, Tools and Close are not touched and keep their designer text.
        /// </summary>
        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            try
            {
                //FISSI
                this.Text = GetMsg("088C066A-1CC1-46C1-AD0B-57EDC513B611");                      //"Gestione Gruppi";

                //dinamici
                btnAssociaUtentiGruppo.Text = GetMsg("F98AC367-8741-4B80-A221-D50398ED3307");   //"Associazione gruppo agli utenti di sistema";
                btnCopiaImpostazioni.Text = GetMsg("0A0BE8E8-DFF6-4BF5-9665-D35AFC17CAC2");     //"Copia impostazioni";
                btnDirittiCategoria.Text = GetMsg("9887EF2D-046E-4249-B003-80E4351EAC6E");      //"Diritti categoria";
                btnDirittiDitta.Text = GetMsg("B59BC3A1-D624-4AA8-8631-C0B71B99BC6D");          //"Diritti ditta";
                btnDirittiFascicolo.Text = GetMsg("8C0D9FDD-7D42-4DAB-982C-B4C475939AC4");      //"Diritti fascicolo";
                btnDirittiLotti.Text = GetMsg("D6055DB9-3E95-4A73-8AE3-DE8540CBD150");          //"Diritti lotti";
                btnDirittiTabellaBase.Text = GetMsg("BC4A2E83-1E82-4913-AE8A-53228C453B9E");    //"Diritti tabella di base";
                btnTipiFileGestibili.Text = GetMsg("0ECCDE89-E852-4093-A96B-711DE144DCB1");     //"Tupi di file gestibili";
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex, enumErrorType.ERRORE);
            }
            finally
            {
                // Runs even when a lookup throws, so the wait cursor is always reset.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            }
        }

        #region EVENTI FORM

        /// <summary>
        /// Evento alla chiusura della maschera di configurazione
        /// </summary>
        private void Frm_Gruppo_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                // Stores the current size for this login under "FORM_GRUPPI"; Frm_Gruppo_Load
                // reads the same key back, so the two strings must match.
                rec.SetRecent(ClsFramework.Login, "FORM_GRUPPI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsException.GestException("Errore in chiusura form: " + Environment.NewLine + ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void Frm_Gruppo_Load(object sender, EventArgs e)
        {
            try
            {
                // The grid is bound only when GetGruppi reports success; otherwise it stays
                // unbound and empty.
                if (gruppoCorrente.GetGruppi(out lstGruppi))
                {
                    ReloadGrid(grd);
                }

                int intWidth, intHeight;
                // The size is restored only when a stored entry exists for this login, so the
                // first opening keeps the designer size of 692x367.
                if (rec.GetRecent(ClsFramework.Login, "FORM_GRUPPI", out intWidth, out intHeight))
                {
                    this.Width = intWidth;
                    this.Height = intHeight;

                    // Centring happens after resizing so that the restored size is what gets
                    // centred.
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Aggiunge una riga all'interno della griglia
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // The designer puts the add-new row at the bottom and sets BeginEditMode to
                // BeginEditProgrammatically, so after moving to the last row, editing has to be
                // started explicitly.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                // The form closes only when Salva returns true; on failure it stays open and the
                // edits are kept.
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Evento ripristina modifiche inserite e non salvate
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Only has an effect while a cell is being edited; see AnnullaModifiche.
            AnnullaModifiche(grd);
        }

        /// <summary>
        /// Elimina le righe selezionate dell'interfaccia
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Nothing is deleted unless the user answers Yes to the confirmation message.
            if (ClsMessaggioCustom.show(enumErrore._2854, Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.Yes)
            {
                EliminaRiga();
            }
        }

        private void btnAssociaUtentiGruppo_Click(object sender, EventArgs e)
        {
            try
            {
                string strErrore = string.Empty;

                // Focus leaves the grid before the current row's CodGruppo is read.
                radMenuMetadato.Focus();
                // On success codGruppoCorrente holds the code of the selected row. strErrore is
                // not assigned in this method, so the else branch shows nothing.
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    // The group is read again by primary key, so the dialog works with the stored
                    // record rather than the grid values; a null result reports _572 and stops.
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }
                    AssociazioneUtentiAlGruppo();
                }
                else
                {
                    if (strErrore != string.Empty)
                    {
                        ClsException.GestException(strErrore, enumErrorType.ERRORE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnTipiFileGestibili_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                // Same selection and lookup sequence as the other tool handlers;
                // ImpostaTipiDiFileGestibili has no try of its own, so its exceptions end up in
                // this catch.
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }

                    ImpostaTipiDiFileGestibili();
                }
                else
                {
                    ClsException.GestException(strErrore, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnDirittiCategoria_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                // Opens the category rights dialog; ImpostaDirittiGruppo maps CATEGORIE to the
                // code "C".
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.CATEGORIE);
                }
                else
                {
                    ClsException.GestException(strErrore, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnDirittiTabellaBase_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                // Opens the base-table rights dialog; ImpostaDirittiGruppo maps TABELLA_BASE to
                // the code "T".
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.TABELLA_BASE);
                }
                else
                {
                    if (strErrore != string.Empty)
                    {
                        ClsException.GestException(strErrore, enumErrorType.ERRORE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnDirittiFascicolo_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                // Opens the dossier rights dialog; ImpostaDirittiGruppo maps FASCICOLI to the code
                // "F".
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.FASCICOLI);
                }
                else
                {
                    if (strErrore != string.Empty)
                    {
                        ClsException.GestException(strErrore, enumErrorType.ERRORE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// The btnDirittiLotti menu item is set to Collapsed in the designer.
        /// </summary>
        private void btnDirittiLotti_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    // This path has no null check on the GetByPk result before the helper is
                    // called.
                    ImpostaDirittiGruppoLotti(ClsStrutture.enumProvenienzaChiamataDirittiLotti.GRUPPO_GRID);
                }
                else
                {
                    ClsException.GestException(strErrore, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnDirittiDitte_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }

                    // Saves the grid, checks the administrator flag and opens the per-company
                    // rights dialog.
                    ImpostaDirittiGruppi_Ditte();
                }
                else
                {
                    if (strErrore != string.Empty)
                    {
                        ClsException.GestException(strErrore, enumErrorType.ERRORE);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        private void btnCopiaImpostazioni_Click(object sender, EventArgs e)
        {
            string strErrore = string.Empty;
            try
            {
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    if (gruppoCorrente == null)
                    {
                        ClsException.GestException(enumErrore._572, enumErrorType.ERRORE);
                        return;
                    }
                    // CopiaImpostazioniDaAltroGruppo reports its own errors and successes, and
                    // strErrore stays empty here, so a false result adds no further message.
                    if (!CopiaImpostazioniDaAltroGruppo())
                    {
                        if (strErrore != string.Empty)
                        {
                            ClsException.GestException(strErrore, enumErrorType.ERRORE);
                        }
                    }
                }
                else
                {
                    ClsException.GestException(strErrore, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }
        #endregion

        #region BOTTONI

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion BOTTONI

        /// <summary>
        /// Builds a new ClsGruppi from a grid row's cells. A null row gives an object with default
        /// values, and a null cell leaves the matching property false or at its default.
        /// IsAmministratore becomes true only when the cell text is exactly "S", so "s" or "N" both
        /// give false. The watermark cell goes through Convert.ToBoolean, so text other than a
        /// boolean throws. The exception is reported and the partly filled object is still
        /// returned.
        /// </summary>
        private ClsGruppi ValorizzaGruppoByInterfaccia(GridViewRowInfo riga)
        {
            ClsGruppi gruppo = new ClsGruppi(this);
            try
            {
                if (riga != null)
                {
                    if (riga.Cells["IsAmministratore"].Value != null)
                    {
                        gruppo.IsAmministratore = (riga.Cells["IsAmministratore"].Value.ToString().Equals("S") ? true : false);
                    }
                    else
                    {
                        gruppo.IsAmministratore = false;
                    }

                    if (riga.Cells["isAbilitaWatermark"].Value != null)
                    {
                        gruppo.IsAbilitaWatermark = Convert.ToBoolean(riga.Cells["isAbilitaWatermark"].Value);
                    }
                    else
                    {
                        gruppo.IsAbilitaWatermark = false;
                    }

                    if (riga.Cells["DescrizioneEstesa"].Value != null)
                    {
                        gruppo.DescrizioneEstesa = riga.Cells["DescrizioneEstesa"].Value.ToString();
                    }

                    if (riga.Cells["CodGruppo"].Value != null)
                    {
                        gruppo.CodGruppo = riga.Cells["CodGruppo"].Value.ToString();
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception is reported here, and the object filled so far is returned to the
                // caller.
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return gruppo;
        }

        /// <summary>
        /// Ripristina i dati dell'interfaccia con quelli su server
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            try
            {
                // Does nothing unless a cell editor is open.
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    // ReloadGrid binds the same in-memory lstGruppi again and does not fetch from
                    // storage, so only the edit that was open is discarded; changes already
                    // committed to the list stay.
                    this.ReloadGrid(grid);
                    // After rebinding, the selection moves one row up from the current position.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Copies the rights and file-type settings of a group chosen in Frm_Seleziona onto the
        /// current group. It returns true only when the copy succeeds, and false when nothing is
        /// chosen, loading fails or the copy fails.
        /// </summary>
        private bool CopiaImpostazioniDaAltroGruppo()
        {
            bool blnReturn = false;
            // These locals hide the fields of the same name, so copying settings leaves the form's
            // own lists unchanged.
            List<ClsDirittiGruppi> lstDirittiGruppi = new List<ClsDirittiGruppi>();
            List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta = new List<ClsDirittiGruppiDitta>();
            List<ClsTipiFileGestiti> lstTipiFileGestiti = new List<ClsTipiFileGestiti>();

            try
            {
                // When the current row cannot be read, gruppoCorrente keeps whatever value it held
                // before.
                if (ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                }

                Frm_Seleziona frmSeleziona = new Frm_Seleziona();
                frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.Gruppo);
                // The selection dialog is given the current group's code before it is shown
                // modally, and the chosen code is read after it closes.
                frmSeleziona.SetGruppo(gruppoCorrente.CodGruppo);
                frmSeleziona.ShowDialog();
                string gruppoACUIDaCopiare = frmSeleziona.GetGruppo();
                // A null or empty choice ends the method with no message and a false result.
                if (gruppoACUIDaCopiare != null && !gruppoACUIDaCopiare.Equals(String.Empty))
                {
                    // The loaded lists already carry the current group's code, so
                    // CopiaImpostazioniGruppo writes them for the target group.
                    if (GetImpostazioniAltroGruppo(gruppoACUIDaCopiare, out lstDirittiGruppi, out lstDirittiGruppiDitta, out lstTipiFileGestiti))
                    {
                        //copia impostazioni
                        if (!ClsCopiaImpostazioniGruppo.CopiaImpostazioniGruppo(lstDirittiGruppiDitta, lstDirittiGruppi, lstTipiFileGestiti, gruppoCorrente.CodGruppo))
                        {
                            ClsException.GestException(enumErrore._2031, enumErrorType.ERRORE);
                        }
                        else
                        {
                            // On success an information message (_1317) is shown instead of an
                            // error.
                            ClsException.GestException(enumErrore._1317, enumErrorType.INFORMAZIONE);
                            blnReturn = true;
                        }
                    }
                }

                frmSeleziona.Dispose();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return blnReturn;
        }

        /// <summary>
        /// Loads the rights and file types of codGruppoDaCopiare and sets their CodGruppo to the
        /// current group's. The out lists are created first, so callers get empty lists rather than
        /// null even when loading throws.
        /// </summary>
        private bool GetImpostazioniAltroGruppo(string codGruppoDaCopiare,
                                          out List<ClsDirittiGruppi> lstDirittiGruppi,
                                          out List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta,
                                          out List<ClsTipiFileGestiti> lstTipiFileGestiti)
        {
            bool blnReturn = false;
            lstDirittiGruppi = new List<ClsDirittiGruppi>();
            lstDirittiGruppiDitta = new List<ClsDirittiGruppiDitta>();
            lstTipiFileGestiti = new List<ClsTipiFileGestiti>();

            try
            {
                // The "T", "C" and "F" rights are merged into one list; these are the same codes
                // ImpostaDirittiGruppo uses for base table, categories and dossiers.
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("T", codGruppoDaCopiare));
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("C", codGruppoDaCopiare));
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("F", codGruppoDaCopiare));
                lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(codGruppoDaCopiare);
                ClsTipiFileGestiti.GetTipiFile(codGruppoDaCopiare, out lstTipiFileGestiti);
                // The three loops set CodGruppo to gruppoCorrente.CodGruppo, so the caller must
                // set gruppoCorrente first. For example, rights loaded for group A become rights
                // of group B when B is the current group.
                for (int i = 0; i < lstDirittiGruppi.Count; i++)
                {
                    lstDirittiGruppi[i].CodGruppo = gruppoCorrente.CodGruppo;
                }
                for (int i = 0; i < lstDirittiGruppiDitta.Count; i++)
                {
                    lstDirittiGruppiDitta[i].CodGruppo = gruppoCorrente.CodGruppo;
                }
                for (int i = 0; i < lstTipiFileGestiti.Count; i++)
                {
                    lstTipiFileGestiti[i].CodGruppo = gruppoCorrente.CodGruppo;
                }
                // Reached only when every load finished without an exception.
                blnReturn = true;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return blnReturn;
        }

        /// <summary>
        /// Opens the per-company rights dialog for the current group. It returns false without a
        /// message for the add-new row or when Salva fails. An administrator row reports _1351 and
        /// still returns true.
        /// </summary>
        private bool ImpostaDirittiGruppi_Ditte()
        {
            bool blnReturn = true;
            try
            {
                // The add-new row has no stored group yet, so the dialog is not opened for it.
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    blnReturn = false;
                    return blnReturn;
                }

                // Pending grid changes are written first, so the dialog opens on a stored group.
                if (!Salva())
                {
                    blnReturn = false;
                    return blnReturn;
                }

                if (grd.CurrentRow != null && grd.CurrentRow.Cells["IsAmministratore"].Value != null && Convert.ToBoolean(grd.CurrentRow.Cells["IsAmministratore"].Value))
                {
                    ClsException.GestException(enumErrore._1351, enumErrorType.ERRORE);
                }
                else
                {
                    // The list is read after saving and passed to the dialog together with the
                    // group code.
                    lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(gruppoCorrente.CodGruppo);
                    Frm_DirittiGruppiDitta frmDirittiGruppiDitta = new Frm_DirittiGruppiDitta();
                    frmDirittiGruppiDitta.Provenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.FORM_GRUPPI);
                    frmDirittiGruppiDitta.SetListaDirittiGruppiDitta(lstDirittiGruppiDitta);
                    frmDirittiGruppiDitta.PassaGruppo(gruppoCorrente.CodGruppo);
                    frmDirittiGruppiDitta.ShowDialog();
                    frmDirittiGruppiDitta.Dispose();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return blnReturn;
        }

        /// <summary>
        /// Applies the same guards as ImpostaDirittiGruppi_Ditte: it returns false for the add-new
        /// row or a failed save, and reports _1351 for an administrator row. It opens no form of
        /// its own.
        /// </summary>
        private bool ImpostaDirittiGruppoLotti(ClsStrutture.enumProvenienzaChiamataDirittiLotti enumProvenienzaChiamataDirittiLotti)
        {
            bool blnReturn = true;
            try
            {
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    blnReturn = false;
                    return blnReturn;
                }

                if (!Salva())
                {
                    blnReturn = false;
                    return blnReturn;
                }

                if (grd.CurrentRow != null && grd.CurrentRow.Cells["IsAmministratore"].Value != null && Convert.ToBoolean(grd.CurrentRow.Cells["IsAmministratore"].Value))
                {
                    ClsException.GestException(enumErrore._1351, enumErrorType.ERRORE);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return blnReturn;
        }

        /// <summary>
        /// Richiama la maschera per per permettere all'utente di associare i gruppi all'utente Grd su multi selection
        /// </summary>
        private void AssociazioneUtentiAlGruppo()
        {
            // The association dialog opens only when GetAssociazioneGruppi succeeds; otherwise
            // nothing is shown.
            if (ClsAssociazioneGruppiUtenti.GetAssociazioneGruppi(gruppoCorrente.CodGruppo, out lstAssociazioneGruppiUtenti))
            {
                Frm_AssociazioneGruppoUtenti formAssociazioneUtenti = new Frm_AssociazioneGruppoUtenti();
                formAssociazioneUtenti.SetProvenienza(ClsStrutture.enumProvenienzaFormAssociazioneGruppi.FORM_GRUPPO);
                formAssociazioneUtenti.SetGruppo(gruppoCorrente.CodGruppo);
                formAssociazioneUtenti.SetListaAssociazioneGruppoUtenti(lstAssociazioneGruppiUtenti);
                formAssociazioneUtenti.ShowDialog();
                formAssociazioneUtenti.Dispose();
            }
        }

        /// <summary>
        /// Imposta opzioni della griglia della maschera corrente
        /// </summary>
        private void ImpostazioniGriglia()
        {
            try
            {
                // Columns are looked up by name. A missing name throws, which is reported and
                // skips the header settings that follow.
                grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                grd.Columns["DescrizioneEstesa"].HeaderText = "Descrizione Estesa";

                // The administrator column is explicitly made editable.
                grd.Columns["IsAmministratore"].ReadOnly = false;
                grd.Columns["IsAmministratore"].HeaderText = "Amministratore";
                grd.Columns["isAbilitaWatermark"].HeaderText = "Abilita Watermark";
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
        }

        public void ReloadGrid(RadGridView grid)
        {
            // Always binds grd; the grid argument is not used for the binding.
            grd.DataSource = lstGruppi;
            // Header setup runs only when the binding produced at least one column.
            if (grd.Columns.Count > 0)
            {
                ImpostazioniGriglia();
            }
        }

        /// <summary>
        /// Writes lstGruppi after the current row has passed validation. It returns the result of
        /// SetGruppi, or false when the row has an error or an exception occurs.
        /// </summary>
        private bool Salva()
        {
            bool bErr = false;
            try
            {
                // Moving off the current row makes the grid validate the row being left in
                // grd_RowValidating. If validation cancels the move, the row stays current with
                // "Validazione fallita." as its ErrorText.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
                // A non-empty error text skips the write, and false is returned.
                if (grd.CurrentRow.ErrorText == String.Empty)
                {
                    bErr = ClsGruppi.SetGruppi(lstGruppi);
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
                bErr = false;
            }
            return bErr;
        }

        /// <summary>
        /// Deletes one selected group after several guards. No selection reports _303, and two or
        /// more selected rows report _1214. A group coded "Amministratori" reports _1063, and a
        /// group for which IsGruppoWorkflow returns true reports _2086.
        /// </summary>
        private void EliminaRiga()
        {
            if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
            {
                gruppoCorrente = ValorizzaGruppoByInterfaccia(grd.CurrentRow);
                // The check is on the exact code "Amministratori", so a group whose
                // IsAmministratore flag is set but which has another code passes this test.
                if (!gruppoCorrente.CodGruppo.Equals("Amministratori"))
                {
                    ClsGruppi clsGruppi = new ClsGruppi();
                    if (!clsGruppi.IsGruppoWorkflow(gruppoCorrente.CodGruppo))
                    {
                        // The row is deleted in the grid, the grid is bound to lstGruppi again and
                        // Salva writes the list; the result of Salva is not used here.
                        grd.Rows[grd.CurrentRow.Index].Delete();
                        ReloadGrid(grd);
                        Salva();
                    }
                    else
                    {
                        ClsException.GestException(enumErrore._2086, enumErrorType.ERRORE);
                        return;
                    }
                }
                else
                {
                    ClsException.GestException(enumErrore._1063, enumErrorType.ERRORE);
                    return;
                }
            }
            else if (grd.SelectedRows.Count == 0)
            {
                ClsException.GestException(enumErrore._303, enumErrorType.ERRORE);
            }
            else
            {
                ClsException.GestException(enumErrore._1214, enumErrorType.ERRORE);
            }
        }

        /// <summary>
        /// Opens Frm_DirittiGruppo for the current group and the chosen kind of object. The guards
        /// match ImpostaDirittiGruppi_Ditte, except that an administrator row reports _860 instead
        /// of _1351.
        /// </summary>
        private bool ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti enumOggettiPerDiritti)
        {
            bool blnReturn = true;
            try
            {
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    blnReturn = false;
                    return blnReturn;
                }

                if (!Salva())
                {
                    blnReturn = false;
                    return blnReturn;
                }

                if (grd.CurrentRow != null && grd.CurrentRow.Cells["IsAmministratore"].Value != null && Convert.ToBoolean(grd.CurrentRow.Cells["IsAmministratore"].Value))
                {
                    ClsException.GestException(enumErrore._860, enumErrorType.ERRORE);
                }
                else
                {
                    string strChiamante = string.Empty;

                    // Maps the enum to the one-letter code used by GetDirittiGruppiDaGruppi:
                    // TABELLA_BASE gives "T", CATEGORIE gives "C", FASCICOLI gives "F". Any other
                    // value leaves the code empty.
                    if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.TABELLA_BASE)
                    {
                        strChiamante = "T";
                    } // -> TABELLA DI BASE
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.CATEGORIE)
                    {
                        strChiamante = "C";
                    } // -> CATEGORIE
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.FASCICOLI)
                    {
                        strChiamante = "F";
                    } // -> FASCICOLI

                    // senderStatico is static, so it is set to this form just before the rights
                    // are loaded; it is shared by every user of ClsDirittiGruppi.
                    ClsDirittiGruppi.senderStatico = this;
                    lstDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaGruppi(strChiamante, gruppoCorrente.CodGruppo);
                    Frm_DirittiGruppo fm = new Frm_DirittiGruppo();
                    fm.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.FORM_GRUPPI);
                    fm.SetTipoGestione(enumOggettiPerDiritti);
                    fm.SetGruppo(gruppoCorrente.CodGruppo);
                    fm.SetListaDirittiGruppi(lstDirittiGruppi);
                    fm.ShowDialog();
                    fm.Dispose();
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE);
            }
            return blnReturn;
        }

        /// <summary>
        /// Unlike the rights helpers, it does not save the grid or check the administrator flag
        /// first. The success result of GetTipiFile is ignored, and whatever list it returns is
        /// handed to the dialog.
        /// </summary>
        private void ImpostaTipiDiFileGestibili()
        {
            Frm_TipiFileGestiti fTipiFile = new Frm_TipiFileGestiti();
            fTipiFile.SetGruppo(gruppoCorrente.CodGruppo);
            ClsTipiFileGestiti.GetTipiFile(gruppoCorrente.CodGruppo, out lstTipiFileGestiti);
            fTipiFile.SetListaTipiFileGestiti(lstTipiFileGestiti);
            fTipiFile.StartPosition = FormStartPosition.CenterScreen;
            fTipiFile.ShowDialog();
            fTipiFile.Dispose();
        }

        /// <summary>
        /// Evenento che si attiva quando si deseleziona una riga. 
        /// Possibilita di cancellare la modifica effettuata alla riga stessa
        /// </summary>
        private void grd_RowValidating(object sender, Telerik.WinControls.UI.RowValidatingEventArgs e)
        {
            if (grd.CurrentRow != null)
            {
                // The previous error text is cleared on every validation, so an old failure no
                // longer blocks Salva once the row is valid.
                grd.CurrentRow.ErrorText = String.Empty;

                //modifica riga +validazione
                e.Cancel = false;
                // Because the flag is reset here, the check below depends only on whether the row
                // was modified.
                bAnnullaModifiche = false;
                if (!bAnnullaModifiche && e.Row.IsModified)
                {
                    // The group is built from CurrentRow, not from e.Row, and the result replaces
                    // gruppoCorrente.
                    gruppoCorrente = ValorizzaGruppoByInterfaccia(grd.CurrentRow);
                    gruppoCorrente.senderPerGestore = this;
                    bool bCompleta = false;
                    // The add-new row is validated as an insert and an existing row as an update;
                    // an unmodified row is not validated.
                    if (e.Row is GridViewNewRowInfo)
                    {
                        bCompleta = gruppoCorrente.ValidaGruppo(ClsStrutture.enumOperazione.insert);
                    }
                    else if (e.Row != null)
                    {
                        bCompleta = gruppoCorrente.ValidaGruppo(ClsStrutture.enumOperazione.update);
                    }
                    // Cancelling keeps the row current. The error text written here is what Salva
                    // checks before it writes.
                    if (!bCompleta)
                    {
                        e.Cancel = true;
                        bAnnullaModifiche = true;
                        grd.CurrentRow.ErrorText = "Validazione fallita.";
                    }
                }
            }
        }

        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // The column name is compared without regard to case. CodGruppo can be edited on the
            // add-new row, and on an existing row only while its value is null; a row that already
            // has a code cannot have that code changed.
            if (e.Column.Name.ToString().ToLower() == "CodGruppo".ToLower() && !(e.Row is GridViewNewRowInfo))
            {
                if (e.Row.Cells["CodGruppo"].Value != null)
                {
                    e.Cancel = true;
                }
            }
        }
    }
}

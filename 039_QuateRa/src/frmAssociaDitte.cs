/*
 * Links a company of an external database connection (azienda plus ditta) to a company of the
 * local archive, and keeps each link as a ClsBusDitte row listed in grdBusDitte. It can also
 * import users from every connection. On load the form fills the group, user and connection
 * dropdowns and the grid. Three dropdowns then cascade: picking a connection fills
 * cmbDittaBusness, and picking a ditta either shows its existing link, locked, or lists the
 * archive companies it can be linked to. Associa and Cancella read the three keys through GetKey,
 * write or delete the link, then reload the dropdowns and the grid. A close by the user asks for
 * confirmation and exits the program with code -2, while Salva exits with code 1.
 */
using System;
using System.ComponentModel;
using Telerik.WinControls.UI;
using System.Collections.Generic;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Utility = Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;
using System.IO;

namespace QuateRa
{
    #region frmAssociaDitte

    /// <summary>
    /// Form per l'associazione delle ditte Business alle ditte Business File
    /// </summary>
    public class frmAssociaDitte : VELTADEX_RadForm
    {

        #region Controls

        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private VELTADEX_RadGridView grdBusDitte;
        private RadDropDownList cmbAziendBusiness;
        private RadLabel radLabel1;
        private RadDropDownList cmbDittaBusness;
        private RadLabel radLabel2;
        private RadDropDownList cmbDittaBF;
        private RadLabel radLabel3;
        private RadGroupBox grbNuovaDitta;
        private RadTextBox txtDescrizione;
        private RadTextBox txtCodiceditta;
        private RadDropDownList cmbDittaMaster;
        private RadLabel radLabel6;
        private RadLabel radLabel5;
        private RadLabel radLabel4;
        private IContainer components;
        private RadGroupBox grboxUtenti;
        private RadDropDownList cmbUtentiMaster;
        private RadLabel radLabel8;
        private RadDropDownList cmbGruppoImportUtenti;
        private RadLabel radLabel7;
        private RadButton btnImportUtenti;
        private RadGroupBox grbAssociazione;
        private RadPanel radPanel1;
        private RadButton btnAssocia;
        private RadButton btnCancella;
        private RadMenu radMenu;
        private VELTADEX_RadMenuItem btnChiudi;
        private VELTADEX_RadMenuItem btnSalva;

        #endregion

        #region Constructor

        /// <summary>
        /// Costruttore
        /// </summary>
        public frmAssociaDitte()
        {
            // InitializeComponent creates every control, so it has to run first:
            // InitializeDesignComponent sets Text on those same fields and would find them null if
            // the two calls were swapped.
            InitializeComponent();

            InitializeDesignComponent();
        }
        #endregion


        #region Events


        /// <summary>
        /// Runs once when the form loads, in this order: user groups, users, connections, then the
        /// grid. Any exception is logged and shown through ClsException, and the form stays open.
        /// </summary>
        private void frmAssociaDitte_Load(object sender, EventArgs e)
        {
            try
            {
                List<ClsGruppi> al = new List<ClsGruppi>();

                // GetGruppi fills the list through its out parameter and returns a bool. When it
                // returns false, the group dropdown stays unbound, so btnImportUtenti_Click later
                // passes an empty group code.
                if (new ClsGruppi().GetGruppi(out al))
                {
                    cmbGruppoImportUtenti.DisplayMember = "CodGruppo";
                    cmbGruppoImportUtenti.ValueMember = "CodGruppo";
                    cmbGruppoImportUtenti.DataSource = al;
                    cmbGruppoImportUtenti.DropDownListElement.Focus();

                    // The match trims and ignores case. When no group matches, SelectedIndex -1
                    // leaves nothing selected, so SelectedValue is null and the import gets "".
                    if (al.Find(x => x.CodGruppo.Trim().ToLower() == ("Nts_UtentiBus".ToLower())) != null)
                    {
                        cmbGruppoImportUtenti.SelectedValue = "Nts_UtentiBus";
                    }
                    else
                    {
                        cmbGruppoImportUtenti.SelectedIndex = -1;
                    }
                }

                LoadUtenti();
                LoadAziende();
                LoadGriglia();

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "frmAssociaDitte_Load");
            }
            finally { }
        }

        #endregion


        #region Carica controlli

        /// <summary>
        /// Replaces the designer captions with localized texts looked up by key through GetMsg. A
        /// failed lookup is logged, and the captions still unset keep their designer text.
        /// </summary>
        public void InitializeDesignComponent()
        {

            // The wait cursor is put back in the finally block, so it is restored even when a
            // lookup throws.
            Cursor.Current = Cursors.WaitCursor;
            try
            {

                #region Richieste in linea in vari form

                btnAssocia.Text = GetMsg("83ACE482-CE42-4179-A30E-D738B43B60C4");
                btnCancella.Text = GetMsg("9DE82181-D42D-4976-BB3C-3B82DC3E33B2");
                btnSalva.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");

                this.Text = GetMsg("827056A5-F34E-446A-8F46-87D6632425AC");
                btnImportUtenti.Text = GetMsg("37081B24-C3D7-4D82-84F8-9E375020AF2C");

                grbAssociazione.Text = GetMsg("AB60A0EF-76A6-4B2F-A42D-9106B7026FEF");
                grbNuovaDitta.Text = GetMsg("30C6842B-FE24-4492-A6E6-356E5447F71A");
                grboxUtenti.Text = GetMsg("67A3EA0D-5283-44EA-829D-57357536FF7C");

                radLabel1.Text = GetMsg("6ED04E0F-49CF-4AE6-882F-5B8E92D485A1");
                radLabel2.Text = GetMsg("079FE726-2CB5-4ED1-9FED-9F21A72D9B43");
                radLabel3.Text = GetMsg("E0F06C8E-7A90-4B3E-A6B8-06B4DBCEFBDE");
                radLabel4.Text = GetMsg("1FD6ED7C-E2F7-4287-B476-B4D310A2D1B8");
                radLabel5.Text = GetMsg("888BCD99-6469-4649-A3F6-C67F6EB8CE2A");
                radLabel6.Text = GetMsg("732F1EA8-8488-4428-A363-782AC29E4BCA");
                radLabel7.Text = GetMsg("A8DFC611-5797-4C17-896B-27472199BCB2");
                radLabel8.Text = GetMsg("F6F3D3E8-A0F3-405C-9B95-E6BCC2BE635F");

                #endregion
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        #endregion




        #region LoadControl

        /// <summary>
        /// Carica l'elenco delle aziende presenti per l'import dei dati
        /// </summary>
        private void LoadAziende()
        {
            // Rebuilds the start of the cascade. It clears all three dependent dropdowns and binds
            // the connection list to cmbAziendBusiness, using AziendaBusiness as both text and
            // value. It also runs after every associate or delete, to reset what the user picked.
            try
            {
                cmbAziendBusiness.Items.Clear();
                cmbDittaBusness.Items.Clear();
                cmbDittaBF.Items.Clear();

                cmbAziendBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendBusiness.ValueMember = "AziendaBusiness";

                var connessioni = (new ClsBusConnessioni()).GetAllCollection(false);
                // With no connections there is nothing to link or import, so the association
                // panel, the grid and the user panel are disabled. The method returns with
                // cmbAziendBusiness left unbound.
                if (connessioni.Count == 0)
                {
                    grbAssociazione.Enabled = false;
                    grdBusDitte.Enabled = false;
                    grboxUtenti.Enabled = false;
                    return;
                }
                cmbAziendBusiness.DataSource = connessioni;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "LoadAziende");
            }
            finally
            {
            }
        }

        /// <summary>
        /// Binds the users by Login to cmbUtentiMaster. This is the master user passed to
        /// ImportUtenti for every connection.
        /// </summary>
        private void LoadUtenti()
        {
            try
            {
                ClsUtenti utenti = new ClsUtenti();

                List<ClsUtenti> al = utenti.GetUtenti();

                cmbUtentiMaster.DisplayMember = "Login";
                cmbUtentiMaster.ValueMember = "Login";
                cmbUtentiMaster.DataSource = al;
                cmbUtentiMaster.DropDownListElement.Focus();

                // Selects "admin" when such a login exists (the check trims and ignores case).
                // Otherwise nothing is selected, and the import receives an empty master user.
                if (al.Find(x => x.Login.Trim().ToLower() == "admin".ToLower()) != null)
                {
                    cmbUtentiMaster.SelectedValue = "admin";
                }
                else
                {
                    cmbUtentiMaster.SelectedIndex = -1;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "LoadUtenti");
            }
            finally
            {
            }
        }

        /// <summary>
        /// Carica la griglia delle associazioni tra ditte
        /// </summary>
        private void LoadGriglia()
        {
            try
            {
                // The grid is fully rebound to a freshly read sorted collection each time, so a
                // link added or deleted appears only after this call.
                ClsBusDitte.BUS_Ditte_Collection connessioni = ClsBusDitte.GetAllCollectionSorted();
                grdBusDitte.DataSource = connessioni;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "LoadGriglia");
            }
            finally { }
        }

        #endregion

        #region Events

        /// <summary>
        /// Carica la combo delle ditte dell'azienda Business selezionata
        /// </summary>
        /// <param name="sender">oggetto che ha scatenato l'evento</param>
        /// <param name="e">parametri dell'evento</param>
        private void cmbAziendBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // First level of the cascade. An empty or null connection code clears cmbDittaBusness.
            // Otherwise the handler binds that connection's tabanaz rows, with codditt as both
            // text and value.
            try
            {
                string codAziendaBUS = "";
                if (cmbAziendBusiness.SelectedValue != null) { codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString(); }
                if (string.IsNullOrEmpty(codAziendaBUS))
                {
                    cmbDittaBusness.DataSource = null;
                    cmbDittaBusness.Items.Clear();
                    return;
                }

                ClsTabanaz taaz = new ClsTabanaz();

                cmbDittaBusness.DisplayMember = "codditt";
                cmbDittaBusness.ValueMember = "codditt";

                ClsTabanaz.tabanaz_Collection tabanaz_coll = taaz.GetAllCollection(codAziendaBUS);
                cmbDittaBusness.DataSource = tabanaz_coll;
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "cmbAziendBusiness_SelectedIndexChanged");
            }
            finally
            {

            }
        }

        /// <summary>
        ///  carica la combo delle ditte Business File per la ditta Business selezionata
        /// </summary>
        /// <param name="sender">oggetto che ha scatenato l'evento</param>
        /// <param name="e">parametri dell'evento</param>
        private void cmbDittaBusness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // Second level of the cascade. It needs both the connection and the ditta code; when
            // either is missing, cmbDittaBF is cleared and the buttons are left as they were.
            try
            {
                string codAziendaBUS = "";
                if (cmbAziendBusiness.SelectedValue != null) { codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString(); }

                string codDittaBUS = "";
                if (cmbDittaBusness.SelectedValue != null) { codDittaBUS = cmbDittaBusness.SelectedValue.ToString(); }

                if (string.IsNullOrEmpty(codAziendaBUS) || string.IsNullOrEmpty(codDittaBUS))
                {
                    cmbDittaBF.DataSource = null;
                    cmbDittaBF.Items.Clear();
                    return;
                }
                // These enable the buttons and the combo for both branches below, and each branch
                // then turns off what does not apply to it.
                btnAssocia.Enabled = true;
                btnCancella.Enabled = true;
                cmbDittaBF.Enabled = true;

                // The lookup uses the pair (ditta, connection). A non-null result means this ditta
                // is already linked.
                ClsBusDitte ditteAss = ClsBusDitte.GetByDittaBusiness(codDittaBUS, codAziendaBUS);

                // An existing link shows as one fixed item whose text and value are both the
                // DittaBed code. The combo and Associa are disabled, so the only action left is
                // deleting the link.
                if (ditteAss != null)
                {
                    cmbDittaBF.Items.Clear();
                    cmbDittaBF.Items.Add(new RadListDataItem(ditteAss.DittaBed, ditteAss.DittaBed));
                    cmbDittaBF.SelectedValue = ditteAss.DittaBed;
                    cmbDittaBF.Enabled = false;
                    btnAssocia.Enabled = false;
                    btnCancella.Enabled = true;
                }
                else
                {
                    // With no link yet, the list holds the archive companies that can be linked. A
                    // null result is treated as an empty list, so the two placeholder rows below
                    // can still be added.
                    ClsDitte.Ditte_Collection ditteFB = new ClsDitte().GetAssociabiliForDbBusinessCollection();
                    if (ditteFB == null)
                    {
                        ditteFB = new ClsDitte.Ditte_Collection();
                    }

                    // Both rows are inserted at index 0, so the final order is: the empty row,
                    // then the "#" row, then the real companies. The empty row comes first so that
                    // no real company is proposed by default. "#" is the code that
                    // cmbDittaBF_SelectedIndexChanged and btnAssocia_Click take to mean "create a
                    // new company".
                    ClsDitte ditta = new ClsDitte("#", " *** Nuova Ditta *** ");
                    ditteFB.Insert(0, ditta);

                    ditta = new ClsDitte("", "");
                    ditteFB.Insert(0, ditta);

                    cmbDittaBF.Items.Clear();
                    cmbDittaBF.DataSource = ditteFB;
                    cmbDittaBF.DisplayMember = "Descrizione";
                    cmbDittaBF.ValueMember = "Codice";
                    // Delete is disabled because this ditta has no link yet.
                    btnCancella.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "cmbDittaBusness_SelectedIndexChanged");
            }
            finally
            {

            }
        }

        /// <summary>
        ///  Gestisce l'evento della combo delle ditte Business File
        /// </summary>
        private void cmbDittaBF_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // The new-company panel is disabled on every change of selection and is enabled
                // again only for the "#" entry.
                grbNuovaDitta.Enabled = false;

                string codDittaBF = "";
                if (cmbDittaBF.SelectedValue != null) { codDittaBF = cmbDittaBF.SelectedValue.ToString(); }

                if (!string.IsNullOrEmpty(codDittaBF) && codDittaBF == "#")
                {

                    string codDittaBUS = "";
                    if (cmbDittaBusness.SelectedValue != null) { codDittaBUS = cmbDittaBusness.SelectedValue.ToString(); }
                    // The code and description are both prefilled with the ditta code from
                    // cmbDittaBusness, and the user can edit them before clicking Associa.
                    txtCodiceditta.Text = codDittaBUS;
                    txtDescrizione.Text = codDittaBUS;
                    grbNuovaDitta.Enabled = true;


                    ClsDitte ditte = new ClsDitte();
                    cmbDittaMaster.Items.Clear();
                    // The template list holds all archive companies, not only the ones that can be
                    // linked. The company picked here is the one whose rights are copied to the
                    // new company.
                    ClsDitte.Ditte_Collection ditteBF = ditte.GetAllCollection();
                    cmbDittaMaster.DisplayMember = "Descrizione";
                    cmbDittaMaster.ValueMember = "Codice";
                    cmbDittaMaster.DataSource = ditteBF;

                    // "DEFAULT" is preselected only on an exact, case-sensitive match. Otherwise
                    // the template dropdown keeps whatever selection binding gave it.
                    if (ditteBF.Find(x => x.Codice == "DEFAULT") != null)
                    {
                        cmbDittaMaster.SelectedValue = "DEFAULT";
                    }
                }
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "cmbDittaBF_SelectedIndexChanged");
            }
            finally
            {

            }
        }


        /// <summary>
        /// Imports users into each connection returned by GetAllCollection(true), using the
        /// selected master user and group (each "" if nothing is selected).
        /// </summary>
        private void btnImportUtenti_Click(object sender, EventArgs e)
        {

            try
            {
                var connessioni = (new ClsBusConnessioni()).GetAllCollection(true);
                // A null list shows message ERRG_30 and stops. An empty list skips the loop and
                // shows an empty result text.
                if (connessioni == null)
                {
                    Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(Lanveren.BusinessObject.Utilities.Utility.enumErrore.ERRG_30, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.MESSAGE);
                    return;
                }
                string codGruppoImportUtenti = "";
                if (cmbGruppoImportUtenti.SelectedValue != null)
                {
                    codGruppoImportUtenti = cmbGruppoImportUtenti.SelectedValue.ToString();
                }
                string codUtenteMaster = "";
                if (cmbUtentiMaster.SelectedValue != null)
                {
                    codUtenteMaster = cmbUtentiMaster.SelectedValue.ToString();
                }

                string risultato = "";
                ClsOperat ut = new ClsOperat();
                foreach (ClsBusConnessioni itmC in connessioni)
                {

                    // A failed import for one connection does not stop the others. Each connection
                    // adds exactly one line, so two connections A and B where only A succeeds give
                    // one "effettuato" line and one "non effettuato" line.
                    if (ut.ImportUtenti(itmC.AziendaBusiness, codUtenteMaster, codGruppoImportUtenti))
                    {
                        risultato = risultato + "Import utenti database: '" + itmC.AziendaBusiness + "' Import effettuato." + Environment.NewLine;
                    }
                    else
                    {
                        risultato = risultato + "Import utenti database: '" + itmC.AziendaBusiness + "' Import non effettuato." + Environment.NewLine;
                    }
                }

                // All results are shown together in a single message after the loop.
                Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(risultato, Lanveren.BusinessObject.Utilities.Utility.enumErrorType.MESSAGE, "btnImportUtenti_Click");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "btnImportUtenti_Click");
            }
        }

        /// <summary>
        /// Deletes the link identified by the three keys, then resets the cascade and the grid.
        /// </summary>
        private void btnCancella_Click(object sender, EventArgs e)
        {
            try
            {
                string codAziendaBUS, codDittaBUS, codDittaBF;

                GetKey(out codAziendaBUS, out codDittaBUS, out codDittaBF);

                // When cmbDittaBF has no selected value, its displayed text is used as the archive
                // company code. If that is also empty, ERR_2257 is shown and nothing is deleted.
                if (codDittaBF == "" && cmbDittaBF.Text != null) { codDittaBF = cmbDittaBF.Text; }

                if (codDittaBF == "")
                {
                    ClsException.GestException(enumErrore.ERR_2257, enumErrorType.MESSAGE);
                    return;
                }

                ClsBusDitte ditta = ClsBusDitte.GetByPK(codDittaBF, codAziendaBUS, codDittaBUS);

                ditta.Delete();

                LoadAziende();
                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "btnCancella_Click");
            }
            finally
            {

            }

        }

        /// <summary>
        /// Writes a link between the selected connection, ditta and archive company. When "#" is
        /// chosen, it first creates the archive company itself.
        /// </summary>
        private void btnAssocia_Click(object sender, EventArgs e)
        {
            try
            {
                string codAziendaBUS, codDittaBUS, codDittaBF;

                GetKey(out codAziendaBUS, out codDittaBUS, out codDittaBF);

                if (codDittaBF == "" && cmbDittaBF.Text != null) { codDittaBF = cmbDittaBF.Text; }

                if (codDittaBF == "")
                {
                    ClsException.GestException(enumErrore.ERR_2257, enumErrorType.MESSAGE);
                    return;
                }


                string msg = "";

                bool nuovaDittaBF = false;

                // Creating a company has two steps: insert it with the rights copied from the
                // template (codDittaBF_Ref is "" when no template is selected), then
                // CreaDittaImpInformatica. If either step fails, msg is logged and shown and the
                // method returns before any link is written.
                if (codDittaBF == "#")
                {
                    nuovaDittaBF = true;
                    string codDittaBF_Ref = "";
                    if (cmbDittaMaster.SelectedValue != null) { codDittaBF_Ref = cmbDittaMaster.SelectedValue.ToString(); }

                    ClsDitte ditta = new ClsDitte();
                    ditta.Codice = txtCodiceditta.Text.Trim();
                    ditta.Descrizione = txtDescrizione.Text.Trim();

                    if (!ditta.bInsertCopiaDiritti(codDittaBF_Ref, ref msg))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msg, enumErrorType.LOGGED_S_M, "btnAssocia_Click");
                        return;
                    }

                    // From here on, codDittaBF holds the new company's code instead of "#". This
                    // is what makes the link and the later check point at the company just
                    // created.
                    codDittaBF = ditta.Codice;

                    if (!ditta.CreaDittaImpInformatica(codDittaBF, codDittaBUS, codAziendaBUS, ref msg))
                    {
                        Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msg, enumErrorType.LOGGED_S_M, "btnAssocia_Click");
                        return;
                    }

                }


                // A new link is inserted only when no row with the same three keys exists, so
                // clicking again on the same selection adds no duplicate.
                ClsBusDitte dittaAss = ClsBusDitte.GetByPK(codDittaBF, codAziendaBUS, codDittaBUS);

                if (dittaAss == null)
                {
                    dittaAss = new ClsBusDitte();
                    dittaAss.AziendaBusiness = codAziendaBUS;
                    dittaAss.DittaBed = codDittaBF;
                    dittaAss.DittaBusiness = codDittaBUS;
                    dittaAss.Insert();
                }


                // The new-company fields are cleared so that a later "#" selection starts from the
                // prefilled values again.
                txtCodiceditta.Text = "";
                txtDescrizione.Text = "";

                // CreaDittaImpInformatica runs again here only when the
                // ClsASZalveNixAnagrafiDitte collection is null or empty and the archive
                // company already existed. A company created in this click already went through
                // that call above, and skipping it here keeps the call from running twice.
                ClsASZalveNixAnagrafiDitte_Collection itmInfoAnagrafiDitte = ClsASZalveNixAnagrafiDitte.GetAllCollection();
                if (itmInfoAnagrafiDitte == null || itmInfoAnagrafiDitte.Count == 0)
                {
                    if (!nuovaDittaBF)
                    {
                        ClsDitte ditte = new ClsDitte();

                        if (!ditte.CreaDittaImpInformatica(codDittaBF, codDittaBUS, codAziendaBUS, ref msg))
                        {
                            Lanveren.BusinessObject.Utilities.Utility.ClsException.GestException(msg, enumErrorType.LOGGED_S_M, "btnAssocia_Click");
                            return;
                        }
                    }
                }


                // Reloading resets all three dropdowns and shows the new link in the grid.
                LoadAziende();
                LoadGriglia();


            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.LOGGED_S_M, "btnAssocia_Click");
            }
            finally
            {

            }
        }

        /// <summary>
        /// Reads the three keys from the cascade dropdowns. Each out value is "" when its combo has
        /// no selection, so callers compare with "" and never check for null.
        /// </summary>
        private void GetKey(out string codAziendaBUS, out string codDittaBUS, out string codDittaBF)
        {
            codAziendaBUS = "";
            if (cmbAziendBusiness.SelectedValue != null) { codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString(); }

            codDittaBUS = "";
            if (cmbDittaBusness.SelectedValue != null) { codDittaBUS = cmbDittaBusness.SelectedValue.ToString(); }


            codDittaBF = "";
            if (cmbDittaBF.SelectedValue != null) { codDittaBF = cmbDittaBF.SelectedValue.ToString(); }

        }
        #endregion


        /// <summary>
        /// Runs only after FormClosing has not cancelled the close. A close by the user, including
        /// btnChiudi calling Close, which WinForms reports as UserClosing, ends the program with
        /// code -2 and a cancel message.
        /// </summary>
        private void frmAssociaDitte_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                Program.ExitApplication(-2, "Operazione annullata");
            }
        }



        /// <summary>
        /// Asks a Yes/No question (WARN_431) only for closes started by the user. Answering No
        /// cancels the close, so FormClosed and the -2 exit never run.
        /// </summary>
        private void frmAssociaDitte_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
            {
                if (ClsMessaggioCustom.show(enumErrore.WARN_431, Utility.MessageBoxButtonsBF.YesNo) == Utility.DialogResultBF.No)
                {
                    e.Cancel = true;
                    return;
                }
            }
        }

        /// <summary>
        /// Exits with code 1 without writing anything. Links are already saved each time Associa is
        /// clicked.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Program.ExitApplication(1, "");
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void grdBusDitte_SelectionChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Copies the three keys of the single selected grid row into the dropdowns. Two conditions
        /// must hold: exactly one row is selected and it has a bound item.
        /// </summary>
        private void Selezionariga()
        {
            try
            {
                if (grdBusDitte.SelectedRows.Count == 1 && grdBusDitte.SelectedRows[0].DataBoundItem != null)
                {
                    string codAziendaBUS = (grdBusDitte.SelectedRows[0].DataBoundItem as ClsBusDitte).AziendaBusiness;
                    string codDittaBUS = (grdBusDitte.SelectedRows[0].DataBoundItem as ClsBusDitte).DittaBusiness;
                    string codDittaBF = (grdBusDitte.SelectedRows[0].DataBoundItem as ClsBusDitte).DittaBed;

                    // The order follows the cascade: setting the connection reloads the ditte, and
                    // setting the ditta reloads the archive list, which must exist before
                    // cmbDittaBF can take its value.
                    cmbAziendBusiness.SelectedValue = codAziendaBUS;
                    cmbDittaBusness.SelectedValue = codDittaBUS;
                    cmbDittaBF.SelectedValue = codDittaBF;
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally { }
        }

        /// <summary>
        /// A click on the grid, not SelectionChanged, is what loads a row into the dropdowns.
        /// </summary>
        private void grdBusDitte_Click(object sender, EventArgs e)
        {
            Selezionariga();
        }

        /// <summary>
        /// Disposes the designer's component container before the base form is disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAssociaDitte));
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn4 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn5 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.TableViewDefinition tableViewDefinition1 = new Telerik.WinControls.UI.TableViewDefinition();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdBusDitte = new Lanveren.BusinessObject.Utilities.VELTADEX_RadGridView();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.grboxUtenti = new Telerik.WinControls.UI.RadGroupBox();
            this.cmbUtentiMaster = new Telerik.WinControls.UI.RadDropDownList();
            this.btnImportUtenti = new Telerik.WinControls.UI.RadButton();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.cmbGruppoImportUtenti = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.grbAssociazione = new Telerik.WinControls.UI.RadGroupBox();
            this.btnAssocia = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.btnCancella = new Telerik.WinControls.UI.RadButton();
            this.cmbAziendBusiness = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.grbNuovaDitta = new Telerik.WinControls.UI.RadGroupBox();
            this.txtDescrizione = new Telerik.WinControls.UI.RadTextBox();
            this.txtCodiceditta = new Telerik.WinControls.UI.RadTextBox();
            this.cmbDittaMaster = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.cmbDittaBusness = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbDittaBF = new Telerik.WinControls.UI.RadDropDownList();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            this.btnChiudi = new Lanveren.BusinessObject.Utilities.VELTADEX_RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grboxUtenti)).BeginInit();
            this.grboxUtenti.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtentiMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoImportUtenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbAssociazione)).BeginInit();
            this.grbAssociazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssocia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbNuovaDitta)).BeginInit();
            this.grbNuovaDitta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceditta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBusness)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 50);
            this.radSplitContainer1.Name = "radSplitContainer1";
            // 
            // 
            // 
            this.radSplitContainer1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 50, 200, 200);
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(843, 499);
            this.radSplitContainer1.SplitterWidth = 3;
            this.radSplitContainer1.TabIndex = 0;
            this.radSplitContainer1.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radSplitContainer2);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(407, 499);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.01564187F, 0F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(-39, 0);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.radSplitContainer2.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(407, 499);
            this.radSplitContainer2.SplitterWidth = 3;
            this.radSplitContainer2.TabIndex = 0;
            this.radSplitContainer2.TabStop = false;
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdBusDitte);
            this.splitPanel4.Location = new System.Drawing.Point(0, 0);
            this.splitPanel4.Name = "splitPanel4";
            // 
            // 
            // 
            this.splitPanel4.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 200, 200);
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(407, 499);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdBusDitte.Location = new System.Drawing.Point(0, 0);
            // 
            // grdBusDitte
            // 
            this.grdBusDitte.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdBusDitte.MasterTemplate.AllowAddNewRow = false;
            this.grdBusDitte.MasterTemplate.AllowColumnReorder = false;
            this.grdBusDitte.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grdBusDitte.MasterTemplate.ClipboardCutMode = Telerik.WinControls.UI.GridViewClipboardCutMode.Disable;
            gridViewTextBoxColumn1.FieldName = "AziendaBusiness";
            gridViewTextBoxColumn1.HeaderText = "Azienda Business";
            gridViewTextBoxColumn1.IsAutoGenerated = true;
            gridViewTextBoxColumn1.Name = "AziendaBusiness";
            gridViewTextBoxColumn1.Width = 132;
            gridViewTextBoxColumn2.FieldName = "DittaBusiness";
            gridViewTextBoxColumn2.HeaderText = "Ditta Business";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "DittaBusiness";
            gridViewTextBoxColumn2.Width = 112;
            gridViewTextBoxColumn3.FieldName = "DittaBed";
            gridViewTextBoxColumn3.HeaderText = "Ditta Business File";
            gridViewTextBoxColumn3.IsAutoGenerated = true;
            gridViewTextBoxColumn3.Name = "DittaBed";
            gridViewTextBoxColumn3.Width = 133;
            gridViewTextBoxColumn4.FieldName = "DescrizioneDittaBed";
            gridViewTextBoxColumn4.HeaderText = "Descr. Ditta Business File";
            gridViewTextBoxColumn4.IsAutoGenerated = true;
            gridViewTextBoxColumn4.IsVisible = false;
            gridViewTextBoxColumn4.Name = "DescrizioneDittaBed";
            gridViewTextBoxColumn4.VisibleInColumnChooser = false;
            gridViewTextBoxColumn5.FieldName = "DescrizioneDittaBusiness";
            gridViewTextBoxColumn5.HeaderText = "Descr. Ditta Business";
            gridViewTextBoxColumn5.IsAutoGenerated = true;
            gridViewTextBoxColumn5.IsVisible = false;
            gridViewTextBoxColumn5.Name = "DescrizioneDittaBusiness";
            gridViewTextBoxColumn5.VisibleInColumnChooser = false;
            this.grdBusDitte.MasterTemplate.Columns.Add(gridViewTextBoxColumn1);
            this.grdBusDitte.MasterTemplate.Columns.Add(gridViewTextBoxColumn2);
            this.grdBusDitte.MasterTemplate.Columns.Add(gridViewTextBoxColumn3);
            this.grdBusDitte.MasterTemplate.Columns.Add(gridViewTextBoxColumn4);
            this.grdBusDitte.MasterTemplate.Columns.Add(gridViewTextBoxColumn5);
            this.grdBusDitte.MasterTemplate.EnableFiltering = true;
            this.grdBusDitte.MasterTemplate.EnableGrouping = false;
            this.grdBusDitte.MasterTemplate.ShowFilteringRow = false;
            this.grdBusDitte.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdBusDitte.MasterTemplate.ViewDefinition = tableViewDefinition1;
            this.grdBusDitte.Name = "grdBusDitte";
            this.grdBusDitte.ReadOnly = true;
            // 
            // 
            // 
            this.grdBusDitte.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 240, 150);
            this.grdBusDitte.ShowHeaderCellButtons = true;
            this.grdBusDitte.Size = new System.Drawing.Size(407, 499);
            this.grdBusDitte.TabIndex = 1;
            this.grdBusDitte.SelectionChanged += new System.EventHandler(this.grdBusDitte_SelectionChanged);
            this.grdBusDitte.Click += new System.EventHandler(this.grdBusDitte_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.radPanel1);
            this.splitPanel2.Location = new System.Drawing.Point(410, 0);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.ClipDrawing = false;
            this.splitPanel2.RootElement.ControlBounds = new System.Drawing.Rectangle(410, 0, 200, 200);
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.RootElement.UseDefaultDisabledPaint = true;
            this.splitPanel2.Size = new System.Drawing.Size(433, 499);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.01564187F, 0F);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(407, 25);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(39, 0);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "       ";
            // 
            // radPanel1
            // 
            this.radPanel1.Controls.Add(this.grboxUtenti);
            this.radPanel1.Controls.Add(this.grbAssociazione);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(433, 499);
            this.radPanel1.TabIndex = 32;
            // 
            // grboxUtenti
            // 
            this.grboxUtenti.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grboxUtenti.Controls.Add(this.cmbUtentiMaster);
            this.grboxUtenti.Controls.Add(this.btnImportUtenti);
            this.grboxUtenti.Controls.Add(this.radLabel8);
            this.grboxUtenti.Controls.Add(this.cmbGruppoImportUtenti);
            this.grboxUtenti.Controls.Add(this.radLabel7);
            this.grboxUtenti.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grboxUtenti.HeaderText = "Configurazione utenti";
            this.grboxUtenti.Location = new System.Drawing.Point(12, 333);
            this.grboxUtenti.Name = "grboxUtenti";
            this.grboxUtenti.Size = new System.Drawing.Size(413, 157);
            this.grboxUtenti.TabIndex = 16;
            this.grboxUtenti.Text = "Configurazione utenti";
            // 
            // cmbUtentiMaster
            // 
            this.cmbUtentiMaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbUtentiMaster.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbUtentiMaster.Location = new System.Drawing.Point(136, 62);
            this.cmbUtentiMaster.Name = "cmbUtentiMaster";
            // 
            // 
            // 
            this.cmbUtentiMaster.RootElement.ControlBounds = new System.Drawing.Rectangle(136, 62, 125, 20);
            this.cmbUtentiMaster.RootElement.StretchVertically = true;
            this.cmbUtentiMaster.Size = new System.Drawing.Size(237, 23);
            this.cmbUtentiMaster.TabIndex = 20;
            // 
            // btnImportUtenti
            // 
            this.btnImportUtenti.Location = new System.Drawing.Point(306, 119);
            this.btnImportUtenti.Name = "btnImportUtenti";
            // 
            // 
            // 
            this.btnImportUtenti.RootElement.ControlBounds = new System.Drawing.Rectangle(306, 119, 110, 24);
            this.btnImportUtenti.Size = new System.Drawing.Size(90, 24);
            this.btnImportUtenti.TabIndex = 21;
            this.btnImportUtenti.Text = "Importa";
            this.btnImportUtenti.Click += new System.EventHandler(this.btnImportUtenti_Click);
            // 
            // radLabel8
            // 
            this.radLabel8.Location = new System.Drawing.Point(14, 66);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(116, 19);
            this.radLabel8.TabIndex = 19;
            this.radLabel8.Text = "Modello di partenza";
            // 
            // cmbGruppoImportUtenti
            // 
            this.cmbGruppoImportUtenti.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbGruppoImportUtenti.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbGruppoImportUtenti.Location = new System.Drawing.Point(136, 33);
            this.cmbGruppoImportUtenti.Name = "cmbGruppoImportUtenti";
            // 
            // 
            // 
            this.cmbGruppoImportUtenti.RootElement.ControlBounds = new System.Drawing.Rectangle(136, 33, 125, 20);
            this.cmbGruppoImportUtenti.RootElement.StretchVertically = true;
            this.cmbGruppoImportUtenti.Size = new System.Drawing.Size(237, 23);
            this.cmbGruppoImportUtenti.TabIndex = 18;
            // 
            // radLabel7
            // 
            this.radLabel7.Location = new System.Drawing.Point(14, 37);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(48, 19);
            this.radLabel7.TabIndex = 17;
            this.radLabel7.Text = "Gruppo";
            // 
            // grbAssociazione
            // 
            this.grbAssociazione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grbAssociazione.Controls.Add(this.btnAssocia);
            this.grbAssociazione.Controls.Add(this.radLabel1);
            this.grbAssociazione.Controls.Add(this.btnCancella);
            this.grbAssociazione.Controls.Add(this.cmbAziendBusiness);
            this.grbAssociazione.Controls.Add(this.radLabel2);
            this.grbAssociazione.Controls.Add(this.radLabel3);
            this.grbAssociazione.Controls.Add(this.grbNuovaDitta);
            this.grbAssociazione.Controls.Add(this.cmbDittaBusness);
            this.grbAssociazione.Controls.Add(this.cmbDittaBF);
            this.grbAssociazione.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grbAssociazione.HeaderText = "Associazione ditta Business-Business File";
            this.grbAssociazione.Location = new System.Drawing.Point(12, 12);
            this.grbAssociazione.Name = "grbAssociazione";
            this.grbAssociazione.Size = new System.Drawing.Size(413, 315);
            this.grbAssociazione.TabIndex = 0;
            this.grbAssociazione.Text = "Associazione ditta Business-Business File";
            // 
            // btnAssocia
            // 
            this.btnAssocia.Location = new System.Drawing.Point(296, 273);
            this.btnAssocia.Name = "btnAssocia";
            // 
            // 
            // 
            this.btnAssocia.RootElement.ControlBounds = new System.Drawing.Rectangle(296, 273, 110, 24);
            this.btnAssocia.Size = new System.Drawing.Size(100, 24);
            this.btnAssocia.TabIndex = 24;
            this.btnAssocia.Text = "Associa";
            this.btnAssocia.Click += new System.EventHandler(this.btnAssocia_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(9, 30);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(100, 19);
            this.radLabel1.TabIndex = 1;
            this.radLabel1.Text = "Azienda Business";
            // 
            // btnCancella
            // 
            this.btnCancella.Location = new System.Drawing.Point(130, 273);
            this.btnCancella.Name = "btnCancella";
            // 
            // 
            // 
            this.btnCancella.RootElement.ControlBounds = new System.Drawing.Rectangle(130, 273, 110, 24);
            this.btnCancella.Size = new System.Drawing.Size(160, 24);
            this.btnCancella.TabIndex = 23;
            this.btnCancella.Text = "Elimina associazione";
            this.btnCancella.Click += new System.EventHandler(this.btnCancella_Click);
            // 
            // cmbAziendBusiness
            // 
            this.cmbAziendBusiness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbAziendBusiness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbAziendBusiness.Location = new System.Drawing.Point(119, 26);
            this.cmbAziendBusiness.Name = "cmbAziendBusiness";
            // 
            // 
            // 
            this.cmbAziendBusiness.RootElement.ControlBounds = new System.Drawing.Rectangle(119, 26, 125, 20);
            this.cmbAziendBusiness.RootElement.StretchVertically = true;
            this.cmbAziendBusiness.Size = new System.Drawing.Size(259, 23);
            this.cmbAziendBusiness.TabIndex = 2;
            this.cmbAziendBusiness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbAziendBusiness_SelectedIndexChanged);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(9, 59);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(82, 19);
            this.radLabel2.TabIndex = 3;
            this.radLabel2.Text = "Ditta Business";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(9, 88);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(104, 19);
            this.radLabel3.TabIndex = 5;
            this.radLabel3.Text = "Ditta Business File";
            // 
            // grbNuovaDitta
            // 
            this.grbNuovaDitta.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grbNuovaDitta.Controls.Add(this.txtDescrizione);
            this.grbNuovaDitta.Controls.Add(this.txtCodiceditta);
            this.grbNuovaDitta.Controls.Add(this.cmbDittaMaster);
            this.grbNuovaDitta.Controls.Add(this.radLabel6);
            this.grbNuovaDitta.Controls.Add(this.radLabel5);
            this.grbNuovaDitta.Controls.Add(this.radLabel4);
            this.grbNuovaDitta.HeaderMargin = new System.Windows.Forms.Padding(1);
            this.grbNuovaDitta.HeaderText = "Configurazione nuova ditta";
            this.grbNuovaDitta.Location = new System.Drawing.Point(9, 123);
            this.grbNuovaDitta.Name = "grbNuovaDitta";
            this.grbNuovaDitta.Size = new System.Drawing.Size(387, 132);
            this.grbNuovaDitta.TabIndex = 7;
            this.grbNuovaDitta.Text = "Configurazione nuova ditta";
            // 
            // txtDescrizione
            // 
            this.txtDescrizione.Location = new System.Drawing.Point(131, 60);
            this.txtDescrizione.Name = "txtDescrizione";
            this.txtDescrizione.Size = new System.Drawing.Size(233, 23);
            this.txtDescrizione.TabIndex = 11;
            this.txtDescrizione.TabStop = false;
            // 
            // txtCodiceditta
            // 
            this.txtCodiceditta.Location = new System.Drawing.Point(131, 30);
            this.txtCodiceditta.Name = "txtCodiceditta";
            this.txtCodiceditta.Size = new System.Drawing.Size(233, 23);
            this.txtCodiceditta.TabIndex = 9;
            this.txtCodiceditta.TabStop = false;
            // 
            // cmbDittaMaster
            // 
            this.cmbDittaMaster.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaMaster.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaMaster.Location = new System.Drawing.Point(131, 89);
            this.cmbDittaMaster.Name = "cmbDittaMaster";
            // 
            // 
            // 
            this.cmbDittaMaster.RootElement.ControlBounds = new System.Drawing.Rectangle(131, 89, 125, 20);
            this.cmbDittaMaster.RootElement.StretchVertically = true;
            this.cmbDittaMaster.Size = new System.Drawing.Size(233, 23);
            this.cmbDittaMaster.TabIndex = 13;
            // 
            // radLabel6
            // 
            this.radLabel6.Location = new System.Drawing.Point(9, 93);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(116, 19);
            this.radLabel6.TabIndex = 12;
            this.radLabel6.Text = "Modello di partenza";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(9, 64);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(69, 19);
            this.radLabel5.TabIndex = 10;
            this.radLabel5.Text = "Descrizione";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(9, 34);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(47, 19);
            this.radLabel4.TabIndex = 8;
            this.radLabel4.Text = "Codice ";
            // 
            // cmbDittaBusness
            // 
            this.cmbDittaBusness.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaBusness.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaBusness.Location = new System.Drawing.Point(119, 55);
            this.cmbDittaBusness.Name = "cmbDittaBusness";
            // 
            // 
            // 
            this.cmbDittaBusness.RootElement.ControlBounds = new System.Drawing.Rectangle(119, 55, 125, 20);
            this.cmbDittaBusness.RootElement.StretchVertically = true;
            this.cmbDittaBusness.Size = new System.Drawing.Size(259, 23);
            this.cmbDittaBusness.TabIndex = 4;
            this.cmbDittaBusness.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDittaBusness_SelectedIndexChanged);
            // 
            // cmbDittaBF
            // 
            this.cmbDittaBF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbDittaBF.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDittaBF.Location = new System.Drawing.Point(119, 84);
            this.cmbDittaBF.Name = "cmbDittaBF";
            // 
            // 
            // 
            this.cmbDittaBF.RootElement.ControlBounds = new System.Drawing.Rectangle(119, 84, 125, 20);
            this.cmbDittaBF.RootElement.StretchVertically = true;
            this.cmbDittaBF.Size = new System.Drawing.Size(259, 23);
            this.cmbDittaBF.TabIndex = 6;
            this.cmbDittaBF.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbDittaBF_SelectedIndexChanged);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnChiudi});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(843, 50);
            this.radMenu.TabIndex = 1;
            // 
            // btnSalva
            // 
            this.btnSalva.BorderHighlightColor = System.Drawing.Color.White;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.BorderHighlightColor = System.Drawing.Color.White;
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
            this.btnChiudi.ToolTipText = "Chiudi";
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // frmAssociaDitte
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(843, 549);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenu);
            this.Name = "frmAssociaDitte";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Integrazione con ditte di Business";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAssociaDitte_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAssociaDitte_FormClosed);
            this.Load += new System.EventHandler(this.frmAssociaDitte_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdBusDitte)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grboxUtenti)).EndInit();
            this.grboxUtenti.ResumeLayout(false);
            this.grboxUtenti.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUtentiMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGruppoImportUtenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbAssociazione)).EndInit();
            this.grbAssociazione.ResumeLayout(false);
            this.grbAssociazione.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAssocia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancella)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbAziendBusiness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grbNuovaDitta)).EndInit();
            this.grbNuovaDitta.ResumeLayout(false);
            this.grbNuovaDitta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescrizione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceditta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBusness)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbDittaBF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

    }

    #endregion

}

/*
 * Builds, reads back and saves the rows of filter controls for a saved document search, all held
 * inside radPanel3. CreaRiga copies a row of template controls for one ClsRicercaDettaglio. It
 * places each copy at height iWidthFiltro and names it as a prefix followed by the item's
 * IdProgressivo. GetCtl, GetProgressivo and GetRigaFiltro recover a row's other controls and its
 * detail record by parsing the text after the last underscore of a control's name. LoadRicerca
 * fills the shared fields ricercaCorrente and filtro. SalvaFiltro writes filtro back through
 * Update or Insert and then rebuilds the screen, and DeleteRow drops one row's controls and lets
 * Sposta shift the rest.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls;
using Telerik.WinControls.UI;


namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaDocumenti : VELTADEX_RadForm
    {

        /// <summary>
        /// Creates one filter row for item. Each control takes its size and X position from the
        /// matching template control and its Y from iWidthFiltro, so the caller must set
        /// iWidthFiltro and numerofiltri before each call. Every name ends with item.IdProgressivo;
        /// for example, IdProgressivo 7 gives prefix + "7". GetProgressivo can read that id back
        /// only if the name contains an underscore and the id is the last underscore-separated
        /// part.
        /// </summary>
        private void CreaRiga(ClsRicercaDettaglio item)
        {
            #region CHECKBOX
            RadCheckBox chkFiltro1 = new RadCheckBox();
            chkFiltro1.Size = new System.Drawing.Size(chkFiltro.Width, chkFiltro.Height);
            
            chkFiltro1.Location = new System.Drawing.Point(chkFiltro.Location.X, iWidthFiltro);
            
            // --aggiunta testo per visualizzare il numero del filtro 
            chkFiltro1.Visible = true;
            // The caption shows the ordinal numerofiltri, while the name carries IdProgressivo, so
            // the two numbers can differ.
            chkFiltro1.Text = numerofiltri.ToString();
            chkFiltro1.Name = CTL_CHK_FILTRO + item.IdProgressivo.ToString();
            // This is a substring test on CodificaQuery. With numerofiltri = 1, a CodificaQuery
            // containing "12" also checks this row. The row is also checked when item.selected is
            // set.
            if (ricercaCorrente.CodificaQuery.Contains(numerofiltri.ToString()) 
                || item.selected)
            {
                chkFiltro1.Checked = true;

            }
            else
            {
                chkFiltro1.Checked = false;
            }
            radPanel3.Controls.Add(chkFiltro1);
            #endregion
            #region BOTTONE CESTINO
            RadButton btnEliminaRiga1 = new RadButton();
            btnEliminaRiga1.BackColor = Color.Transparent;
            btnEliminaRiga1.ImageAlignment = ContentAlignment.MiddleCenter;
            btnEliminaRiga1.Size = new System.Drawing.Size(btnEliminaRiga.Width, btnEliminaRiga.Height);
            btnEliminaRiga1.Location = new System.Drawing.Point(btnEliminaRiga.Location.X, iWidthFiltro);
            btnEliminaRiga1.Visible = true;
            btnEliminaRiga1.Image = btnEliminaRiga.Image;
            btnEliminaRiga1.Name = CTL_BTN_ELIMINA_RIGA + item.IdProgressivo.ToString();
            // Every row's delete button shares one handler, which must tell rows apart by the
            // sender's name suffix.
            btnEliminaRiga1.Click+=new EventHandler(btnEliminaRiga1_Click);
            btnEliminaRiga1.ButtonElement.ToolTipText = btnEliminaRiga.ButtonElement.ToolTipText;
            radPanel3.Controls.Add(btnEliminaRiga1);
            #endregion
            #region RICERCA RIGA
            RadDropDownList ddlRicercaRiga1 = new RadDropDownList();
            ddlRicercaRiga1.Size = new System.Drawing.Size(ddlRicercaRiga.Width, ddlRicercaRiga.Height);
            ddlRicercaRiga1.Visible = true;
            ddlRicercaRiga1.Location = new System.Drawing.Point(ddlRicercaRiga.Location.X, iWidthFiltro);
            ddlRicercaRiga1.DisplayMember = "Value";
            ddlRicercaRiga1.ValueMember = "Key";
            // The row-type choices come from TipofiltroRiga: the Value is shown and the Key is
            // stored, and item.Tipo is matched against the Key.
            ddlRicercaRiga1.DataSource = TipofiltroRiga;
            ddlRicercaRiga1.BindingContext = this.BindingContext;
            ddlRicercaRiga1.DropDownStyle = ddlRicercaRiga.DropDownStyle;
            ddlRicercaRiga1.SelectedValueChanged+=new EventHandler(ddlRicercaRiga1_SelectedValueChanged);
            ddlRicercaRiga1.SelectedIndexChanging+=new Telerik.WinControls.UI.Data.PositionChangingEventHandler(ddlRicercaRiga1_SelectedIndexChanging);
            ddlRicercaRiga1.Name = CTL_DDL_RICERCARIGA + item.IdProgressivo.ToString();
            // SelectedValue is set only after the control is added and looked up by name, and the
            // handlers are already attached at that point, so they can run while the row is still
            // being built.
            radPanel3.Controls.Add(ddlRicercaRiga1);
            (radPanel3.Controls[ddlRicercaRiga1.Name] as RadDropDownList).SelectedValue =item.Tipo ;
            #endregion
            #region METADATO
            RadDropDownList ddlMetadato1 = new RadDropDownList();
            ddlMetadato1.Size = new System.Drawing.Size(ddlMetadato.Width, ddlMetadato.Height);
            ddlMetadato1.Location = new System.Drawing.Point(ddlMetadato.Location.X, iWidthFiltro);
            ddlMetadato1.DropDownStyle = ddlMetadato.DropDownStyle;
            ClsMetadato cMetadato = new ClsMetadato();
            // Each row makes its own GetAllCollection call for the metadata list instead of
            // reusing collMetadati.
            ddlMetadato1.DataSource = cMetadato.GetAllCollection();
            ddlMetadato1.DisplayMember = "Descrizione";
            ddlMetadato1.ValueMember = "Nome";
            ddlMetadato1.BindingContext = this.BindingContext;
            // item.Tipo decides which field selector is visible: "M" shows the metadata dropdown,
            // "S" the system-field dropdown, and "C" the category list with its button. Any other
            // value shows none of them.
            ddlMetadato1.Visible = item.Tipo == "M";
            ddlMetadato1.Name = CTL_DDL_METADATO + item.IdProgressivo.ToString();
            ddlMetadato1.SelectedValueChanged+=new EventHandler(ddlMetadato1_SelectedValueChanged);
            radPanel3.Controls.Add(ddlMetadato1);
            (radPanel3.Controls[ddlMetadato1.Name] as RadDropDownList).SelectedValue =item.NomeMetadato ;
            #endregion
            #region CAMPOSISTEMA
            RadDropDownList ddlCampoSistema1 = new RadDropDownList();
            ddlCampoSistema1.ThemeName = ddlMetadato.ThemeName;
            ddlCampoSistema1.Size = new System.Drawing.Size(ddlCampoSistema.Width, ddlCampoSistema.Height);
            ddlCampoSistema1.Location = new System.Drawing.Point(ddlCampoSistema.Location.X, iWidthFiltro);
            // System fields come from Utility.Tipo.CampiSistema, shown by Value and matched by Key
            // against item.NomeCampoSistema.
            ddlCampoSistema1.DataSource = Utility.Tipo.CampiSistema;
            ddlCampoSistema1.DisplayMember = "Value";
            ddlCampoSistema1.ValueMember = "Key";
            ddlCampoSistema1.BindingContext = this.BindingContext;
            ddlCampoSistema1.DropDownStyle = ddlCampoSistema.DropDownStyle;
            ddlCampoSistema1.SelectedValueChanged += new EventHandler(ddlCampoSistema1_SelectedValueChanged);
            ddlCampoSistema1.Visible = item.Tipo == "S";
            ddlCampoSistema1.Name = CTL_DDL_CAMPOSISTEMA + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(ddlCampoSistema1);
            (radPanel3.Controls[ddlCampoSistema1.Name] as RadDropDownList).SelectedValue =item.NomeCampoSistema ;
            #endregion
            #region CATEGORIA
            RadListView lvCategorie1 = new RadListView();
            lvCategorie1.ThemeName = lvCategorie.ThemeName;
            lvCategorie1.Size = new System.Drawing.Size(lvCategorie.Width, lvCategorie.Height);
            lvCategorie1.Location = new System.Drawing.Point(lvCategorie.Location.X, iWidthFiltro);
            // ElencoCategorie holds category codes separated by semicolons; "A;B" becomes
            // ["A","B"] for the lookup. Trim requires the value to be non-null. A blank list
            // leaves the list view unbound and empty.
            if (!string.IsNullOrEmpty(item.ElencoCategorie.Trim()))
            {
                TestaCategoria_Collection cats = TestaCategoria.GetCategorieTestataInLista(item.ElencoCategorie.Split(';').ToArray());
                lvCategorie1.DataSource = cats;
                lvCategorie1.DisplayMember = "Descrizione";
                lvCategorie1.ValueMember = "Codice";
                lvCategorie1.HorizontalScrollState = lvCategorie.HorizontalScrollState;

            }
            lvCategorie1.BindingContext = this.BindingContext;
            lvCategorie1.Visible = item.Tipo == "C";
            lvCategorie1.Name = CTL_LV_CATEGORIE + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(lvCategorie1);
            #endregion
            #region BOTTONE CATEGORIA
            RadButton btnCategorie1 = new RadButton();
            btnCategorie1.ThemeName = btnCategorie.ThemeName;
            btnCategorie1.Size = new System.Drawing.Size(btnCategorie.Width, btnCategorie.Height);
            btnCategorie1.Location = new System.Drawing.Point(btnCategorie.Location.X, iWidthFiltro);
            btnCategorie1.Text = btnCategorie.Text;
            btnCategorie1.Image = btnCategorie.Image;
            btnCategorie1.Visible = item.Tipo == "C";
            btnCategorie1.Click +=new EventHandler(btnCategorie1_Click);
            btnCategorie1.Name = CTL_BTN_CATEGORIE + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(btnCategorie1);
            #endregion
            #region PRIMO OPERATORE
            RadDropDownList ddlPrimoOperatore1 = new RadDropDownList();
            ddlPrimoOperatore1.Size = new System.Drawing.Size(ddlPrimoOperatore.Width, ddlPrimoOperatore.Height);
            ddlPrimoOperatore1.Location = new System.Drawing.Point(ddlPrimoOperatore.Location.X, iWidthFiltro);
            ddlPrimoOperatore1.DropDownStyle = ddlPrimoOperatore.DropDownStyle;
            // Category rows get no operator data and a hidden combo. For the other types,
            // getListaOperatore chooses the list by data type, and a null result leaves the combo
            // empty.
            if (item.Tipo != "C")
            {
            ddlPrimoOperatore1.DataSource = getListaOperatore(item);
            ddlPrimoOperatore1.DisplayMember = "Value";
            ddlPrimoOperatore1.ValueMember = "Key";
            }
            ddlPrimoOperatore1.BindingContext = this.BindingContext;
            ddlPrimoOperatore1.SelectedValueChanged += new EventHandler(ddlPrimoOperatore1_SelectedValueChanged);
            ddlPrimoOperatore1.Visible = item.Tipo != "C";
            ddlPrimoOperatore1.Name = CTL_DDL_OPERATORE_PRIMO + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(ddlPrimoOperatore1);
            (radPanel3.Controls[ddlPrimoOperatore1.Name] as RadDropDownList).SelectedValue =item.Operatore;
            #endregion
            #region BOTTONE TIPI PROTOCOLLO
            RadButton btnTipoProtocollo1 = new RadButton();
            btnTipoProtocollo1.Size = new System.Drawing.Size(btnTipoProtocollo.Width, btnTipoProtocollo.Height);
            btnTipoProtocollo1.Location = new System.Drawing.Point(btnTipoProtocollo.Location.X, iWidthFiltro);
            btnTipoProtocollo1.Text = btnTipoProtocollo.Text;
            btnTipoProtocollo1.Image = btnTipoProtocollo.Image;
            // The protocol-type button appears only on system-field rows whose NomeCampoSistema is
            // exactly "Tipo Protocollo".
            btnTipoProtocollo1.Visible = (item.Tipo == "S" && item.NomeCampoSistema == "Tipo Protocollo");
            btnTipoProtocollo1.Click+=new EventHandler(btnTipoProtocollo_Click);
            btnTipoProtocollo1.Name = CTL_BTN_TIPO_PROTOCOLLO + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(btnTipoProtocollo1);
            #endregion
            #region SECONDO OPERATORE
            RadDropDownList ddlSecondoOperatore1 = new RadDropDownList();
            bool vis = false;
            ddlSecondoOperatore1.Size = new System.Drawing.Size(ddlSecondoOperatore.Width, ddlSecondoOperatore.Height);
            ddlSecondoOperatore1.Location = new System.Drawing.Point(ddlSecondoOperatore.Location.X, iWidthFiltro);
            ddlSecondoOperatore1.DropDownStyle = ddlSecondoOperatore.DropDownStyle;
            if (item.Tipo != "C")
            {
                // The second combo offers only "a", the connective of a "da … a" range.
                ddlSecondoOperatore1.DataSource = GetListComboA();
            }
            ddlSecondoOperatore1.BindingContext = this.BindingContext;
            // vis drives both the second operator and the second value box. For example, Tipo "M"
            // with Operatore "da" shows both, while Operatore "=" or Tipo "C" hides both.
            vis = item.Tipo != "C" && item.Operatore == "da";
            ddlSecondoOperatore1.Visible = vis;
            ddlSecondoOperatore1.Name = CTL_DDL_OPERATORE_SECONDO + item.IdProgressivo.ToString();
            radPanel3.Controls.Add(ddlSecondoOperatore1);
            #endregion
            #region PRIMO VALORE
            RadTextBox txtPrimoValore1 = new RadTextBox();
            // The data type from GetTipo is stored in the Tag of both value boxes. It is an empty
            // string when the type cannot be resolved.
            string tipo = ""; tipo = GetTipo(item);
            txtPrimoValore1.Size = new System.Drawing.Size(txtPrimoValore.Width, txtPrimoValore.Height);
            txtPrimoValore1.Location = new System.Drawing.Point(txtPrimoValore.Location.X, iWidthFiltro);
            txtPrimoValore1.Text = item.ValoreRicerca1;
            txtPrimoValore1.BindingContext = this.BindingContext;
            txtPrimoValore1.Visible = item.Tipo != "C";
            txtPrimoValore1.Name = CTL_TXT_PRIMOVALORE + item.IdProgressivo.ToString();
            txtPrimoValore1.TextChanged += new EventHandler(txtPrimoValore1_TextChanged);
            txtPrimoValore1.LostFocus += new EventHandler(txtPrimoValore1_LostFocus);
            txtPrimoValore1.Tag = tipo;
            radPanel3.Controls.Add(txtPrimoValore1);
            #endregion
            #region SECONDO VALORE
            RadTextBox txtSecondoValore1 = new RadTextBox();
            txtSecondoValore1.Size = new System.Drawing.Size(txtSecondoValore.Width, txtSecondoValore.Height);
            txtSecondoValore1.Location = new System.Drawing.Point(txtSecondoValore.Location.X, iWidthFiltro);
            txtSecondoValore1.Text = item.ValoreRicerca2;
            txtSecondoValore1.BindingContext = this.BindingContext;
            txtSecondoValore1.Visible = (item.Tipo != "C" && vis);
            txtSecondoValore1.Name = CTL_TXT_SECONDOVALORE + item.IdProgressivo.ToString();
            txtSecondoValore1.Tag = tipo;
            // Both value boxes share the same TextChanged and LostFocus handlers, so those
            // handlers cannot tell the first value from the second by handler alone.
            txtSecondoValore1.TextChanged += new EventHandler(txtPrimoValore1_TextChanged);
            txtSecondoValore1.LostFocus += new EventHandler(txtPrimoValore1_LostFocus);
            radPanel3.Controls.Add(txtSecondoValore1);
            #endregion
        }

        /// <summary>
        /// Returns the data type of the row's field. For "M" it looks the metadata up with
        /// ClsMetadato.GetByPK; for "S" it asks Utility.Tipo.GetTipoCampoSistema. It returns "" for
        /// category rows, for a null or unknown metadata name, and for any other Tipo.
        /// </summary>
        private static string GetTipo(ClsRicercaDettaglio item)
        {
            string tipo = "";
            if (item.Tipo == "M" && item.NomeMetadato != null)
            {
                ClsMetadato meta = ClsMetadato.GetByPK(item.NomeMetadato);

                if (meta != null)
                {
                    tipo = meta.Tipo;
                }
            }
            if (item.Tipo == "S")
            {
                tipo = Utility.Tipo.GetTipoCampoSistema(item.NomeCampoSistema);
            }

            return tipo;
        }
        /// <summary>
        /// Returns the fixed list ["a"] used by the second operator. On an exception it logs a
        /// warning and returns an empty list.
        /// </summary>
        private List<string> GetListComboA()
        {

            try
            {
                List<string> list = new List<string>() { "a" };

                return list;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "GetListComboA");
                return new List<string>();
            }
        }
        /// <summary>
        /// Chooses the operator list from the field's data type. Alphanumeric gets the alphanumeric
        /// operators, date gets the date operators, and both integer and floating point get the
        /// numeric operators. It returns null for category rows, for an unknown metadata name, for
        /// an unmatched type, or after logging an exception.
        /// </summary>
        private object getListaOperatore(ClsRicercaDettaglio item)
        {

            try
            {
                if (item.Tipo == "M")
                {
                    // The metadata is looked up in the in-memory collMetadati by Nome, unlike
                    // GetTipo, which reads it through GetByPK.
                    ClsMetadato meta = collMetadati.Find(x => x.Nome == item.NomeMetadato);
                    if (meta != null)
                    { 

                        if (meta.Tipo == Utility.Tipo.GetAlfanumerico())
                        {
                            return Utility.Tipo.operatoreFiltroAlfanumerico;
                        }
                        else if (meta.Tipo == Utility.Tipo.GetData())
                        {
                            return Utility.Tipo.operatoreFiltroData;
                        }
                        else if (meta.Tipo == Utility.Tipo.GetIntero())
                        {
                            return Utility.Tipo.operatoreFiltroNumerico;
                        }
                        else if (meta.Tipo == Utility.Tipo.GetVirgolaMobile())
                        {
                            return Utility.Tipo.operatoreFiltroNumerico;
                        }
                    }
                }
                if (item.Tipo == "S")
                {
                    string tipo = Utility.Tipo.GetTipoCampoSistema(item.NomeCampoSistema);
                    if (tipo == Utility.Tipo.GetAlfanumerico())
                    {
                        return Utility.Tipo.operatoreFiltroAlfanumerico;
                    }
                    else if (tipo == Utility.Tipo.GetData())
                    {
                        return Utility.Tipo.operatoreFiltroData;
                    }
                    else if (tipo == Utility.Tipo.GetIntero())
                    {
                        return Utility.Tipo.operatoreFiltroNumerico;
                    }
                    else if (tipo == Utility.Tipo.GetVirgolaMobile())
                    {
                        return Utility.Tipo.operatoreFiltroNumerico;
                    }
                }
                return null;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "getListaOperatore");
                return null;
            }
        }

        /// <summary>
        /// Replaces ricercaCorrente and filtro with the header and details of search
        /// IdTestataRicerca, then displays both. It runs in that order because the Visualizza calls
        /// come after both fields are set. Clearing the grid's filter descriptors and data source
        /// keeps the previous search's results from staying on screen.
        /// </summary>
        private void LoadRicerca(int IdTestataRicerca)
        {
            ricercaCorrente = new ClsRicercaTestata();
            ricercaCorrente = ClsRicercaTestata.GetByPk(IdTestataRicerca);
            filtro = new ClsRicercaDettaglio_Collection();
            filtro = ClsRicercaDettaglio.GetByTestata(IdTestataRicerca);
            VisualizzaRicercaTestata();
            VisualizzaRicercaDettaglio();
            grdRisultatiRicercaEstesa.FilterDescriptors.Clear();
            grdRisultatiRicercaEstesa.DataSource = null;
        }


        /// <summary>
        /// Finds another control in the same row as ctlFratello. It appends the text after the last
        /// underscore of ctlFratello's name to nomeRichiesto; for example, a name "x_7" with
        /// nomeRichiesto P looks up P + "7". It returns null if the name has no underscore or no
        /// control has that name, and it logs and returns null on an exception.
        /// </summary>
        private Control GetCtl(Control ctlFratello, string nomeRichiesto)
        {
            try
            {
                if (!ctlFratello.Name.Contains("_")) { return null; }
                string[] tipo = ctlFratello.Name.Split('_');
                string nome = nomeRichiesto + tipo[tipo.Length - 1];
                return radPanel3.Controls[nome];
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "GetCtl");
                return null;
            }
        }
        /// <summary>
        /// Reads the row id from a control's name suffix. It returns -1 only when the name has no
        /// underscore. If the suffix is not numeric, TryParse sets valore to 0, so "abc_x" returns
        /// 0, not -1.
        /// </summary>
        private int GetProgressivo(Control ctlriga)
        {
            try
            {
                if (!ctlriga.Name.Contains("_")) { return -1; }
                string[] tipo = ctlriga.Name.Split('_');
                string nome = tipo[tipo.Length - 1];
                int valore =-1;
                Int32.TryParse(nome,out valore);
                return valore;
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "GetProgressivo");
                return -1;
            }
        }
        /// <summary>
        /// Maps a row control to its detail record in filtro by IdProgressivo. It returns null when
        /// GetProgressivo gives -1, when no record matches, or after a logged exception. A suffix
        /// that does not parse gives 0, which passes the check below.
        /// </summary>
        private ClsRicercaDettaglio GetRigaFiltro(Control ctlriga)
        {
            try
            {
                int iprg = GetProgressivo(ctlriga);
                if (iprg > -1)
                {
                    return filtro.Find(x => x.IdProgressivo == iprg);
                }
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "GetRigaFiltro");
            }
            return null;
        }

        /// <summary>
        /// Removes every control in radPanel3 whose name suffix equals idprogr, then calls Sposta
        /// to move the remaining rows by ySposta.
        /// </summary>
        private void DeleteRow(int idprogr,int ySposta)
        {
            try
            {
                // The loop walks backwards, so removing a control does not shift the indexes still
                // to be visited. The control at index 0 is never examined.
                for (int i = radPanel3.Controls.Count-1; i > 0; i--)
                {
                    if (GetProgressivo(radPanel3.Controls[i]) == idprogr)
                    {
                        radPanel3.Controls.Remove(radPanel3.Controls[i]);
                    }
                }
                Sposta(idprogr, true, false, ySposta);
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ATTENZIONE, "DeleteRow");
            }
        }
        /// <summary>
        /// Attaches filtro to ricercaCorrente as its filter collection and validates it. It then
        /// calls Update when the header already has an id, or Insert when it has none; a return of
        /// -1 counts as failure and shows the "save failed" message. After a successful save it
        /// rebuilds the saved-search list, removes the dynamic rows and reloads the saved search.
        /// Exceptions are logged as errors.
        /// </summary>
        private void SalvaFiltro()
        {
            try
            {
                ricercaCorrente.collFiltri = filtro;
                if (ricercaCorrente.Valida(false))
                {
                    if (ricercaCorrente.IdTestataRicerca != null)
                    {
                        if (ricercaCorrente.Update() != -1)
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.SALVATAGGIO_RIUSCITO, Utility.enumErrorType.INFORMAZIONE);
                            // bAttivaCaricamento is lowered for the whole reload and raised at the
                            // end. The catch does not restore it, so an exception in between
                            // leaves it false.
                            bAttivaCaricamento = false;
                            LoadDll();
                            RimuoviControlli();
                            ddlRicerche.SelectedValue = ricercaCorrente.IdTestataRicerca;
                            // The search is reloaded only when the dropdown ends up holding a
                            // non-empty selected value.
                            if (!string.IsNullOrEmpty(
                                ddlRicerche.SelectedValue.ToString()))
                            {
                                LoadRicerca(Convert.ToInt32(ddlRicerche.SelectedValue));
                            }
                            bAttivaCaricamento = true;
                        }
                        else
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.SALVATAGGIO_NON_RIUSCITO, Utility.enumErrorType.ATTENZIONE);
                        }
                    }
                    else
                    {
                        // A header without an id is a new search, so it is inserted and then
                        // reselected by the IdTestataRicerca it holds afterwards.
                        if (ricercaCorrente.Insert() != -1)
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.SALVATAGGIO_RIUSCITO, Utility.enumErrorType.INFORMAZIONE);
                            bAttivaCaricamento = false;
                            LoadDll();
                            RimuoviControlli();
                            ddlRicerche.SelectedValue = ricercaCorrente.IdTestataRicerca;
                            if (!string.IsNullOrEmpty(
                                ddlRicerche.SelectedValue.ToString()))
                            {
                                LoadRicerca(Convert.ToInt32(ddlRicerche.SelectedValue));
                            }
                            // After inserting, the screen leaves new-search mode: the name box is
                            // hidden and the saved-search dropdown is shown again.
                            txtNuovaRicerca.Visible = false;
                            ddlRicerche.Visible = true;
                            bAttivaCaricamento = true;
                        }
                        else
                        {
                            Utility.ClsException.GestException(Utility.enumErrore.SALVATAGGIO_NON_RIUSCITO, Utility.enumErrorType.ATTENZIONE);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                Utility.ClsException.GestException(exc.ToString(), Utility.enumErrorType.ERRORE, "SalvaFiltro");
            }
        }

    }
}

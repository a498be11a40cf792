/*
 * Lets the user pick users from a tree of groups and build a collection of document-visibility
 * records shown in a grid, then either saves each record or hands the collection to the document
 * object. The first constructor takes an existing collection and document, the second loads the
 * collection by category and document codes. Load binds the grid, builds the tree and restores the
 * window size, which FormClosed stores again. Every change to objUtentiDocumenti (add checked
 * users, remove the current row, update notes) is followed by ResetGriglia so the grid re-reads
 * the collection.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Lanveren.BusinessObject.GestoreFramework;
using Telerik.WinControls.UI;
using Lanveren.BusinessObject.Utilities;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.Styles;
using Lanveren.BusinessObject.Utilities.Utility;
namespace TelerikWinFormGriglie
{
    public partial class frmAssegnaDocumentiVisione : VELTADEX_RadForm
    {
        /// <summary>
        /// Stores and restores the form's width and height under the current login and a fixed key:
        /// read in Load, written in FormClosed.
        /// </summary>
        private ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Tree data source, filled once by LoadUtentiGruppi with one Parent per group that has
        /// users, plus a final ALL_USER parent.
        /// </summary>
        List<Parent> dataItems = new List<Parent>();
        private const string NomeClasse = "frmAssegnaDocumentiVisione";
        /// <summary>
        /// Collection bound to the grid; the add, remove, note and save handlers all work on this
        /// same instance.
        /// </summary>
        private ClsDocumentiVisione_Collection objUtentiDocumenti;
        private int CodCategoria;
        /// <summary>
        /// At save time a value above zero means each record is saved individually; otherwise the
        /// collection is attached to docCorrente.
        /// </summary>
        private int CodDocumento;
        /// <summary>
        /// Only the first constructor sets this; with the second it stays null and the save handler
        /// skips the hand-over.
        /// </summary>
        private ClsDocumento docCorrente;
        public frmAssegnaDocumentiVisione(ClsDocumentiVisione_Collection _objUtentiDocumenti, ClsDocumento _docCorrente)
        {
            try
            {
                InitializeComponent();
                //inizializzo il form
                InitializeDesignComponent();
                objUtentiDocumenti = _objUtentiDocumenti;
                docCorrente = _docCorrente;
                // If IdCategoria or IdDocumento has no value, .Value throws, the catch reports it,
                // and both codes keep their default of zero, so Salva later takes the hand-over
                // branch instead of saving.
                CodCategoria = docCorrente.IdCategoria.Value;
                CodDocumento = docCorrente.IdDocumento.Value;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, ".ctor");
            }
        }


        /// <summary>
        /// Loads the assigned-user collection from storage for the given category and document;
        /// docCorrente stays null here.
        /// </summary>
        public frmAssegnaDocumentiVisione(int _CodCategoria, int _CodDocumento)
        {
            try
            {
                InitializeComponent();
                //inizializzo il form
                InitializeDesignComponent();

                CodCategoria = _CodCategoria;
                CodDocumento = _CodDocumento;
                objUtentiDocumenti = ClsDocumentiVisione.GetAllCollectionByCodDocumento(CodCategoria, CodDocumento);


            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, ".ctor");
            }
        }
        #region Design Component
        /// <summary>
        /// all'avvio imposta le etichette e le icone di ogni pulsante
        /// </summary>
        public void InitializeDesignComponent()
        {
            // The wait cursor is reset in finally on every path, including the early return and
            // the catch.
            Cursor.Current = Cursors.WaitCursor;

            try
            {

                // Form, menu and label texts are replaced at runtime by messages fetched with
                // fixed keys, overriding the designer text.
                this.Text = GetMsg("4D8EE778-EFC9-47BC-A9B6-FA7863815412");
                this.btnElabora.Text = GetMsg("E6FE094C-99F1-4B96-A96D-6DB48517891E");
                this.btnEsci.Text = GetMsg("F5DEC66C-9F5C-4F2D-8C31-479060059805");

                this.radLabel1.Text = GetMsg("3464A226-50B3-411D-83DD-DB36F85E84DE");


                btnInserisciTutti.Image = ClsUtilityTelerik.GetResourceIcon("icon_avanti_di_uno");

                btnEliminaTutti.Image = ClsUtilityTelerik.GetResourceIcon("icon_indietro_di_uno");

                return;
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }


        private void frmAssegnaDocumentiVisione_Load(object sender, EventArgs e)
        {
            try
            {
                this.btnAggiungiNota.ButtonElement.ToolTipText = "Aggiorna Note Mittente";
                // The grid is bound before the tree is built, so a failure in LoadUtentiGruppi
                // still leaves the assigned users visible.
                this.grdUtentiAssegnati.DataSource = objUtentiDocumenti;
                LoadUtentiGruppi();

                int _width;
                int _height;
                //carico l'ultima posizioen del form
                if (rec.GetRecent(ClsFramework.Login, "FORM_DOCUMENTI_IN_VISONE_ASSEGNA", out _width, out _height))
                {
                    this.Width = _width;
                    this.Height = _height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "frmAssegnaDocumentiVisione_Load");
            }
        }



        private void frmAssegnaDocumentiVisione_FormClosed(object sender, FormClosedEventArgs e)
        {
            //Alla chiusura del form attuale memorizziamo posizione e grandezza 
            rec.SetRecent(ClsFramework.Login, "FORM_DOCUMENTI_IN_VISONE_ASSEGNA", this.Width, this.Height);
        }

        /// <summary>
        /// Example: group G1 with users a and b gives a Parent with code G1, its extended
        /// description and children keyed G1a and G1b; groups with no users are skipped. A user in
        /// two groups appears under both, and again under ALL_USER, whose title is its code.
        /// </summary>
        private void LoadUtentiGruppi()
        {
            try
            {
                List<ClsGruppi> listaGruppi = ClsGruppi.GetAllGruppi();
                Parent _parent;
                Child _child;
                List<Child> _listachild;
                List<ClsUtenti> _listautenti;
                string Codice = string.Empty;
                string Descrizione = string.Empty;
                for (int i = 0; i < listaGruppi.Count; i++)
                {
                    ClsGruppi _gruppo = listaGruppi[i];
                    _listautenti = ClsUtenti.GetUtentiByGruppo(_gruppo.CodGruppo);
                    Codice = _gruppo.CodGruppo;
                    _listachild = new List<Child>();
                    for (int j = 0; j < _listautenti.Count; j++)
                    {
                        // The key joins group code and login, so the same login under different
                        // parents gets distinct keys (G1a versus ALL_USERa).
                        _child = new Child(_gruppo.CodGruppo + _listautenti[j].Login, Codice, _listautenti[j].Login);
                        _listachild.Add(_child);
                    }
                    if (_listachild.Count > 0)
                    {
                        _parent = new Parent(Codice, _gruppo.DescrizioneEstesa, _listachild, _listautenti);
                        dataItems.Add(_parent);
                    }
                }
                Codice = "ALL_USER";
                Descrizione = string.Empty;
                _listautenti = new List<ClsUtenti>();
                ClsUtenti.GetUtenti(out _listautenti);

                _listachild = new List<Child>();
                for (int j = 0; j < _listautenti.Count; j++)
                {
                    _child = new Child(Codice + _listautenti[j].Login, Codice, _listautenti[j].Login);
                    _listachild.Add(_child);
                }
                if (_listachild.Count > 0)
                {
                    _parent = new Parent(Codice, Codice, _listachild, _listautenti);
                    dataItems.Add(_parent);
                }
                trvElencoGruppiUtenti.DataSource = dataItems;
                // In Telerik's backslash path syntax the first segment applies to top-level nodes
                // and the second to child nodes: parents show Title and take children from
                // Children, children show Name.
                trvElencoGruppiUtenti.DisplayMember = "Title\\Name";
                trvElencoGruppiUtenti.ChildMember = "Parent\\Children";
                // Checkboxes feed CheckedNodes, read by btnInserisciTutti_Click, and raise
                // NodeCheckedChanged for group propagation.
                trvElencoGruppiUtenti.CheckBoxes = true;

                trvElencoGruppiUtenti.TreeViewElement.ExpandImage = ClsUtilityTelerik.GetResourceIcon("icon_arrow_open");
                trvElencoGruppiUtenti.TreeViewElement.CollapseImage = ClsUtilityTelerik.GetResourceIcon("icon_dropdown");

            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "LoadUtentiGruppi");
            }
        }

        /// <summary>
        /// An empty or blank note asks for yes/no confirmation and stops on NO; otherwise the
        /// untrimmed text goes to AggiornaNote and the grid is rebound.
        /// </summary>
        private void btnAggiornaNote_Click(object sender, EventArgs e)
        {
            try
            {
                if (String.IsNullOrEmpty(this.txtNota.Text.Trim()))
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.EER_2232) == DialogResultBF.NO)
                        return;
                }
                objUtentiDocumenti.AggiornaNote(this.txtNota.Text);
                ResetGriglia();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnAggiornaNote_Click");
            }
        }
        /// <summary>
        /// Only the FlgLetto column is restricted: for a protocol-enabled user with a non-null
        /// value, editing is cancelled when it is already true. A failed cast is swallowed and
        /// leaves editing allowed; every other column and user can edit.
        /// </summary>
        private void grdUtentiAssegnati_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            bool allowEdit = true;
            if (e.Column.Name.ToLower() == "FlgLetto".ToLower())
            {
                if (ClsUtenti.IsUtenteAbilitatoProtocollo() && e.Row.Cells["FlgLetto"].Value != null)
                {
                    try
                    {
                        if ((bool)e.Row.Cells["FlgLetto"].Value)
                        {
                            allowEdit = false;
                        }
                        else
                        {
                            allowEdit = true;
                        }
                    }
                    catch (Exception ex)
                    { }
                }
            }
            e.Cancel = !allowEdit;
            return;
        }

        /// <summary>
        /// Only child nodes (non-null Parent) are added, passing the node text as login plus the
        /// current note. A login checked under two parents is passed to AddDistinct twice.
        /// </summary>
        private void btnInserisciTutti_Click(object sender, EventArgs e)
        {
            try
            {
                foreach (RadTreeNode nodo in this.trvElencoGruppiUtenti.CheckedNodes)
                {
                    if (nodo.Checked && nodo.Parent != null)
                    {
                        objUtentiDocumenti.AddDistinct(nodo.Text, CodCategoria, CodDocumento, this.txtNota.Text);
                    }
                }

                ResetGriglia();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "btnInserisciTutti_Click");
            }
        }

        /// <summary>
        /// Clearing the DataSource before re-assigning the same collection forces the grid to
        /// re-read it after in-place changes.
        /// </summary>
        private void ResetGriglia()
        {
            this.grdUtentiAssegnati.DataSource = null;
            this.grdUtentiAssegnati.DataSource = objUtentiDocumenti;
        }
        /// <summary>
        /// With CodDocumento above zero each record is saved in order; the first failure reports
        /// EER_644 and returns without closing, leaving earlier records saved. Success reports
        /// EER_2959 and closes. Otherwise the collection is attached to docCorrente, when present,
        /// and the form closes.
        /// </summary>
        private void BtnElabora_Click(object sender, EventArgs e)
        {
            try
            {
                if (CodDocumento > 0)
                {
                    string sReturn = "";
                    foreach (ClsDocumentiVisione objDocVisione in objUtentiDocumenti)
                    {
                        sReturn = "";

                        if (!objDocVisione.Salva(ref sReturn))
                        {
                            Utility.ClsException.GestException(enumErrore.EER_644, enumErrorType.ERRORE);
                            return;
                        }
                    }
                    Utility.ClsException.GestException(enumErrore.EER_2959,  enumErrorType.ERRORE);
                }
                else
                {
                    if (docCorrente != null)
                    {
                        docCorrente.objUtentiDocumentiVisione = objUtentiDocumenti;
                    }
                }
                this.Close();
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "BtnElabora_Click");
            }
        }

        /// <summary>
        /// Removes the current grid row: records with ID zero or below are dropped from the
        /// collection only. Read records are refused, and stored ones need a protocol-enabled user
        /// and a successful Delete. Any exception, such as no current row, ends the click without a
        /// message.
        /// </summary>
        private void btnEliminaTutti_Click(object sender, EventArgs e)
        {
            try
            {
                ClsDocumentiVisione objUtente = (ClsDocumentiVisione)this.grdUtentiAssegnati.CurrentRow.DataBoundItem;
                if (objUtente.ID <= 0)
                {
                    //questa non è ancora salvata sul database quindi la cancello semplicemente dalla collection
                    objUtentiDocumenti.Remove(objUtente);
                    ResetGriglia();
                    return;
                }

                if (objUtente.FlgLetto)
                {
                    Utility.ClsException.GestException(enumErrore.EER_389, enumErrorType.ERRORE);
                    return;
                }
                if (ClsUtenti.IsUtenteAbilitatoProtocollo())
                {
                    string _retValue = "";
                    if (objUtente.Delete(ref _retValue))
                    {
                        objUtentiDocumenti.Remove(objUtente);
                        ResetGriglia();
                    }
                    else
                    {
                        Utility.ClsException.GestException(_retValue, enumErrorType.ERRORE, "btnEliminaTutti_Click");
                    }
                }
                else
                {
                    Utility.ClsException.GestException(enumErrore.EER_619, enumErrorType.ERRORE);
                }
            }
            catch
            {

            }

        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #endregion

        /// <summary>
        /// Only top-level nodes propagate: checking or unchecking a group sets every child the same
        /// way. Each child set raises this handler again, which returns at once because the child
        /// has a parent; unchecking a single child leaves its group unchanged.
        /// </summary>
        private void trvElencoGruppiUtenti_NodeCheckedChanged(object sender, TreeNodeCheckedEventArgs e)
        {

            try
            {
                if (e.Node.Parent != null)
                {
                    return;
                }
                //prendo lo stato checked del nodo padre e propago

                bool _checked = e.Node.Checked;

                foreach (RadTreeNode childNode in e.Node.Nodes)
                {
                    childNode.Checked = _checked;
                }
            }
            catch (Exception ex)
            {
                Utility.ClsException.GestException(ex.Message, enumErrorType.ERRORE, "trvElencoGruppiUtenti_NodeCheckedChanged");
            }
        }
    }
}

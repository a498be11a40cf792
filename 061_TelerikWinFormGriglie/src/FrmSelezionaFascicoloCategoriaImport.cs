/*
 * Lets the user pick a file from a dropdown or a search dialog, pick one or more of its categories
 * in the grid and start an import tied to the form's own IdFascicolo. Choosing a file calls
 * Selezione, which reloads categoriaBindingSource and so the grid's rows. Saving reads the
 * selected rows, checks them in valida against the workflow of the IdFascicolo record, asks for
 * confirmation, then calls ClsFascicolo.ImportFascicolo. The caller learns the outcome from
 * bImportEffettuato after the form closes.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class FrmSelezionaFascicoloCategoriaImport : VELTADEX_RadForm
    {
        /// <summary>
        /// Set to true only after ImportFascicolo succeeds, just before Close, so the caller can
        /// read it afterwards.
        /// </summary>
        public bool bImportEffettuato = false;
        private int IdFascicolo;
        /// <summary>
        /// The constructor replaces this initial empty dictionary with its argument, which may be
        /// null; the Load handler checks for that.
        /// </summary>
        public Dictionary<int, string> dElencoFascicoliAssociabili = new Dictionary<int, string>();

        /// <summary>
        /// The id passed here is used by valida, by the confirmation text and as the third argument
        /// of ImportFascicolo; the search button also refuses a file with the same id.
        /// </summary>
        public FrmSelezionaFascicoloCategoriaImport(Dictionary<int, string> _dElencoFascicoliAssociabili, int _IdFascicolo)
        {
            dElencoFascicoliAssociabili = _dElencoFascicoliAssociabili;
            IdFascicolo = _IdFascicolo;
            InitializeComponent();
            // Must run after InitializeComponent, because it overwrites the text of controls that
            // the designer code creates.
            InitializeDesignComponent();
        }

        #region METODI_PROPRI
        public void InitializeDesignComponent()
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Each GetMsg result replaces the designer text shown in the trailing comment; any
                // exception is reported and the designer texts stay in place.
                chDuplicaFile.Text = (GetMsg("90458B9C-6E95-48B8-B08A-E6D7401FE185"));//Duplica documento
                this.Text = (GetMsg("FC74DABA-37BC-47E5-BA24-72B69B16C798"));//Seleziona fascicolo - categoria
                lblGruppoDestinazione.Text = (GetMsg("8183B7A4-8E21-41FC-82B5-0C5EA81D763C"));//Fascicolo
                radLabel1.Text = (GetMsg("A29EEA20-0EAB-4E93-B048-DB5A320ECA14"));//Categoria
                radLabel2.Text = (GetMsg("2380D189-708C-45CF-AB16-E0A2681358DD"));//ATTENZIONE: Per selezionare più categorie utilizzare il tasto Ctrl
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region METODI_FORM
        private void FrmSelezionaFascicoloCategoriaImport_Load(object sender, EventArgs e)
        {
            // When the dictionary is null or empty, the dropdown stays empty and disabled, so the
            // user can only pick a file through the "+" search button.
            if (dElencoFascicoliAssociabili != null && dElencoFascicoliAssociabili.Count > 0)
            {
                // The dictionary is wrapped in a BindingSource so its KeyValuePair items can be
                // bound: the description is shown and the int key is the selected value.
                ddlFascicoliImportabili.DataSource = new BindingSource(dElencoFascicoliAssociabili, null);
                ddlFascicoliImportabili.DisplayMember = "Value";
                ddlFascicoliImportabili.ValueMember = "Key";
                ddlFascicoliImportabili.Enabled = true;

                // Loads the categories of the file that is selected after binding.
                Selezione();
            }
            else
            {
                ddlFascicoliImportabili.Enabled = false;
            }
        }
        private void ddlCategorie_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
        }

        private void ddlFascicoliImportabili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            Selezione();
        }

        /// <summary>
        /// Refills the grid with the categories of the file selected in the dropdown.
        /// </summary>
        private void Selezione()
        {
            try
            {
                Int32 nIdFascicolo = 0;
                // If TryParse fails, nIdFascicolo stays 0 and the category list is requested for
                // id 0.
                Int32.TryParse(ddlFascicoliImportabili.SelectedValue.ToString(), out nIdFascicolo);
                categoriaBindingSource.DataSource = TestaCategoria.GetListaCategorieByFascicolo(nIdFascicolo);

            }
            catch (Exception)
            {
                // A null SelectedValue makes ToString throw, and any such exception leaves the
                // grid bound to its previous list without any message.
                return;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            try
            {
                // Starts with a newline so each category name appears on its own line in the
                // confirmation message, e.g. "\nA\nB\n" for two rows.
                String strCategoriaSelezionate = System.Environment.NewLine;

                List<Categoria> lstCategorieDImportare = new List<Categoria>();
                // Only the rows the user highlighted are used; the grid allows multi-select with
                // Ctrl.
                foreach (Telerik.WinControls.UI.GridViewRowInfo row in grdCategorie.SelectedRows)
                {
                    Categoria cat = (Categoria)row.DataBoundItem;

                    lstCategorieDImportare.Add(cat);
                    strCategoriaSelezionate += cat.DescrizioneCategoria + System.Environment.NewLine;

                }

                // valida shows its own warning, so a failed check just stops here.
                if (!valida(lstCategorieDImportare))
                {
                    return;
                }

                int nIdFascicoloDestinazione = 0;
                // recupero id fascicolo destinazione
                if (!int.TryParse(ddlFascicoliImportabili.SelectedValue.ToString(), out nIdFascicoloDestinazione))
                {
                    ClsException.GestException(enumErrore.G30, enumErrorType.ATTENZIONE);
                    return;
                }
                // FASCICOLO destinazione
                TestaFascicolo objFascicoloDestinazione = TestaFascicolo.GetByPk(IdFascicolo);
                // The description in the question comes from the record loaded with the form's
                // IdFascicolo, not from the dropdown id.
                var nRes = ClsMessaggioCustom.showOptionSiNo(enumErrore.GEST_MSG_CONFERMA_IMPORTAZIONE, strCategoriaSelezionate, objFascicoloDestinazione.Descrizione);
                if (nRes != DialogResultBF.YES)
                {
                    return;
                }

                String strMsgRetVal = "";
                // Passes the dropdown id, the form's IdFascicolo and the duplicate-document
                // checkbox; the out message is filled on both outcomes.
                if (ClsFascicolo.ImportFascicolo(lstCategorieDImportare, nIdFascicoloDestinazione, IdFascicolo, this.chDuplicaFile.Checked, false, out strMsgRetVal))
                {
                    bImportEffettuato = true;
                    
                    // A non-empty message after a successful import is still shown as an error,
                    // but the form closes anyway.
                    if (!String.IsNullOrEmpty(strMsgRetVal))
                        ClsException.GestException(strMsgRetVal, enumErrorType.ERRORE, "btnSalva_Click");

                    this.Close();
                }
                else
                {
                    ClsException.GestException(strMsgRetVal, enumErrorType.ERRORE, "btnSalva_Click");
                    return;
                }
            }
            catch (Exception ex)
            {
                // Reports the inner exception when there is one, otherwise the exception itself.
                ClsException.GestException("Errore: " + (ex.InnerException ?? ex).ToString(), enumErrorType.ERRORE, "btnSalva_Click");
                return;
            }
        }

        /// <summary>
        /// Returns false after showing exactly one warning: no rows selected, the IdFascicolo
        /// record missing, no workflow category list, or categories the workflow does not list.
        /// </summary>
        private bool valida(List<Categoria> lstCategorieDImportare)
        {
            // controlla che gruppi e categorie abbiano una corrispondenza, e se non ce l'hanno 
            // aggiungono o no l'informazione per l'utente
            if (lstCategorieDImportare.Count == 0)
            {
                ClsException.GestException(enumErrore.G13, enumErrorType.ATTENZIONE);
                return false;
            }

            TestaFascicolo objFascicolo = TestaFascicolo.GetByPk(IdFascicolo);
            if (objFascicolo == null)
            {
                ClsException.GestException(enumErrore.SELECT_ROW, enumErrorType.ATTENZIONE);
                return false;
            }

            // The workflow check runs only when the record has a workflow id, that workflow exists
            // and its flgBloccoFascCat is false; otherwise any non-empty selection passes.
            if (objFascicolo.idWorkFlow != null)
            {
                clsWF_MTesta objWFTesta = clsWF_MTesta.GetByPk(objFascicolo.idWorkFlow.Value);
                // significa che il fascicolo ha associato un workflowDocumentale allora devo
                // verificare che le categorie inserite gruppi siano poi presenti nel WFD
                if (objWFTesta != null)
                {
                    if (!objWFTesta.flgBloccoFascCat)
                    {
                        String msgCatnonprevista = "";
                        clsWF_MTesta_Categorie_Collection lstCategoriePrevWFD = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(objFascicolo.idWorkFlow.Value);
                        if (lstCategoriePrevWFD == null)
                        {
                            ClsException.GestException(enumErrore.G338, enumErrorType.ATTENZIONE);
                            return false;
                        }

                        foreach (Categoria objCat in lstCategorieDImportare)
                        {
                            // A category counts as listed when any workflow entry has CodiceTp
                            // equal to its idCategoria. Example: selecting ids 5 and 7 when the
                            // workflow lists only 5 adds one line naming category 7, and valida
                            // returns false.
                            List<clsWF_MTesta_Categorie> lstCategoraListed = lstCategoriePrevWFD.FindAll(x => x.CodiceTp == objCat.idCategoria);
                            if (lstCategoraListed == null || lstCategoraListed.Count == 0)
                            {
                                msgCatnonprevista += Environment.NewLine + " Categoria non prevista: " + objCat.DescrizioneCategoria;
                            }
                        }

                        if (!string.IsNullOrEmpty(msgCatnonprevista))
                        {
                            ClsException.GestException(enumErrore.G401, enumErrorType.ATTENZIONE, msgCatnonprevista);
                            return false;
                        }
                    }
                }
            }

            return true;
        }
        #endregion

        /// <summary>
        /// Opens the search dialog modally and, if it returns at least one file, uses only the
        /// first one.
        /// </summary>
        private void btnSelezionaFascicolo_Click(object sender, EventArgs e)
        {
            frmRicercaFascicolo frm = new frmRicercaFascicolo(false);
            frm.ShowDialog();
            if (frm.Fascicoli != null)
            {
                var objFasc = new TestaFascicolo(this);
                if (frm.Fascicoli.Count > 0)
                {
                    objFasc = TestaFascicolo.GetByPk(frm.Fascicoli[0]);
                    // Rejects a file whose Codice equals the form's IdFascicolo and returns
                    // without changing the dropdown.
                    if (this.IdFascicolo == objFasc.Codice.Value)
                    {
                        ClsException.GestException("Attenzione il fascicolo di origine e destinazione non possono essere coincidenti. ", Utility.enumErrorType.ERRORE, "btnSelezionaFascicolo_Click");
                        return;
                    }

                    Dictionary<int, string> dKVP = new Dictionary<int, string>();
                    dKVP.Add(objFasc.Codice.Value, objFasc.Descrizione);

                    // Replaces the dropdown contents with a single entry for the chosen file.
                    ddlFascicoliImportabili.DataSource = new BindingSource(dKVP, null);
                    ddlFascicoliImportabili.DisplayMember = "Value";
                    ddlFascicoliImportabili.ValueMember = "Key";
                    // Disabled so the searched file stays the only choice; Selezione then loads
                    // its categories into the grid.
                    ddlFascicoliImportabili.Enabled = false;

                    Selezione();
                }
            }
            frm.Dispose();
        }
    }
}

/*
 * A dialog that sets one company code on a batch of FE records, whose keys are passed to the
 * constructor. Load fills the drop-down with the codes associated with ClsFramework.CodiceDitta.
 * Salva asks for confirmation, then loads each record and its document, skips any document in a
 * lot that is not APERTO, writes CodiceDittaZalveNixormatica and calls Update. Problems are
 * collected in CodErr. If any were collected, a generic error is shown and the form stays open;
 * otherwise success is shown and the form closes.
 */
using Lanveren.BusinessObject.GestoreFramework;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.Utilities.Utility;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_CambioDittaImpInf : Lanveren.BusinessObject.Utilities.VELTADEX_RadForm
    {
        #region variabili refactored DA TOGLIERE DALLE VARIABILI DI FORM
        public List<int> ElencoFe = new List<int>();

        #endregion

        public frm_FE_CambioDittaImpInf(List<int> _ElencoFe)
        {
            try
            {
                InitializeComponent();
                InitializeDesignComponent();

                // The form keeps the caller's list reference, not a copy. If InitializeComponent
                // throws, this line is skipped, ElencoFe stays the empty list, and Salva changes
                // nothing.
                ElencoFe = _ElencoFe;

            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void InitializeDesignComponent()
        {
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.Text = this.GetMsg("3545E4FE-D07F-49E1-B2D4-E17DB8F68C9C");
                lblCodice.Text = this.GetMsg("8486C077-8EB7-4A7E-AFFF-2E8CCDF4250A");
            }
            catch (Exception ex)
            {
                ClsException.GestException(ex.ToString(), Utility.enumErrorType.ERRORE, MethodBase.GetCurrentMethod().Name);
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }


        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Answering NO leaves every record untouched.
            if(ClsMessaggioCustom.showOptionSiNo(Utility.enumErrore.RIPROVA_OPERAZIONE_ERR_FE) == Utility.DialogResultBF.NO)
            {
                return;
            }

            string CodErr = "";
            string CodiceDitta = "";
            // With no company selected, the handler returns silently, after the confirmation has
            // already been given.
            if(ddlDitta.SelectedValue==null)
            {
                return;
            }
            CodiceDitta = ddlDitta.SelectedValue.ToString();

            // Records are handled one at a time. A failure on one record does not stop the others,
            // and updates already saved are kept.
            foreach (int CodFe in ElencoFe)
            {
                var fe = new ClsFE_Consolle();
                // A null result means the key was not found, and that record is skipped without
                // adding an error.
                fe = fe.GetByPk(CodFe);
                if(fe!=null)
                {
                    // A record lacking a category or a record key cannot locate its document, so
                    // it is skipped and does not count as an error.
                    if(fe.ChiaveRecordCategoria == null)
                    {
                        continue;
                    }
                    if (fe.CodiceCategoria == null)
                    {
                        continue;
                    }
                    ClsDocumento doc = new ClsDocumento(null);
                    var doc2 = Lanveren.BusinessObject.GestoreFramework.ClsDocumento.GetDocumentoById(fe.CodiceCategoria.Value, fe.ChiaveRecordCategoria.Value, false);

                    //verifica lo stato del lotto
                    var PoterAggiornare = true;
                    var CodLotto = 0;
                    // IsInLotto returns the lot code through the out parameter. A record is
                    // blocked only when its lot's state is anything other than APERTO.
                    if (doc2.IsInLotto(out CodLotto))
                    {
                        if(ClsArchiviazSostitutiva.GetStatoLotto(CodLotto) != Utility.ClsStrutture.enumStatoLotto.APERTO) 
                        {
                            // For example, document 15 in lot 7 appends "Documento Id: '15' è
                            // presente nel lotto chiuso: '7'" followed by a newline.
                            CodErr += "Documento Id: '" + fe.ChiaveRecordCategoria.Value + "' è presente nel lotto chiuso: '" + CodLotto + "'" + Environment.NewLine;
                            PoterAggiornare = false;
                        }
                    }

                    if(PoterAggiornare)
                    {
                        fe.CodiceDittaZalveNixormatica = CodiceDitta;
                        string msgErr = "";
                        // Update returns false on failure and fills msgErr, which is then quoted
                        // in the collected message.
                        if ((!fe.Update(ref msgErr)))
                        {
                            CodErr += "Documento Id: '" + fe.ChiaveRecordCategoria.Value + "' errore nel cambio ditta. Err '" + msgErr + "'" + Environment.NewLine;
                        }
                    }
                   
                }
            }

            // A single collected message is enough to show the generic error instead of success,
            // even when other records were updated.
            if(!string.IsNullOrEmpty(CodErr))
            {
                ClsException.GestException(Utility.enumErrore.EXE_PROCEDURE_ERR_FE, Utility.enumErrorType.ERRORE);
                return;
            }

            ClsException.GestException(Utility.enumErrore.SUCCESSO_OPERAZIONE_C, Utility.enumErrorType.INFORMAZIONE);
            this.Close();
        }

        private void frm_FE_CambioDittaImpInf_Load(object sender, EventArgs e)
        {
            List<ClsZalveNixDitteBFDitteImpronta> l = new List<ClsZalveNixDitteBFDitteImpronta>();
            // GetAssociazione fills l through the out parameter with the associations for the
            // current company.
            new ClsZalveNixDitteBFDitteImpronta().GetAssociazione(ClsFramework.CodiceDitta, out l);
            // Both members use the same property, so the text shown is the code that SelectedValue
            // returns and that is later saved through ToString.
            ddlDitta.ValueMember = "CodiceAnagrafeDittaImprInf";
            ddlDitta.DisplayMember = "CodiceAnagrafeDittaImprInf";
            ddlDitta.DataSource = l;
        }
    }
}

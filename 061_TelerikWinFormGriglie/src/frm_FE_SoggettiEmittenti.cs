/*
 * Edits, in a Telerik grid, the list of issuing subjects, each row holding a subject type stored
 * as "CP" or "TS", a VAT number and a rule code. LoadGriglia fills the two combo columns and binds
 * the grid to a collection fetched from Cls_FE_SoggettiEmittenti. Cell and row validation enforce
 * three rules: a CP row has no VAT number, a TS row needs one, and a rule is required. Salva
 * passes every grid row through SalvaRiga, which also rejects duplicate rows and a second CP row
 * before inserting or updating. The bEffettuateModifiche flag is shared by the edit, save, load
 * and closing handlers, and the window size is restored on load and stored on close under one key
 * per login.
 */
namespace TelerikWinFormGriglie
{
    using System;
    using System.Windows.Forms;
    using Lanveren.BusinessObject.GestoreFramework;
    using Lanveren.BusinessObject.Utilities;
    using Lanveren.BusinessObject.Utilities.Utility;
    using Telerik.WinControls.UI;
    using Telerik.WinControls;
    using System.Data;

    public partial class frm_FE_SoggettiEmittenti : VELTADEX_RadForm
    {
        #region "Variabili Locali"
        private  const string NomeClasse = "frm_FE_SoggettiEmittenti";
        /// <summary>
        /// Unsaved-changes flag. Cell validation sets it when a value changes, and Salva sets it
        /// when any row fails. LoadGriglia and a fully successful Salva clear it. The FormClosing
        /// handler reads it to decide whether to ask for confirmation.
        /// </summary>
        private bool bEffettuateModifiche = false; 
        #endregion "Variabili Locali"
        #region "Construttore form"
        public frm_FE_SoggettiEmittenti()
        {
            // Exceptions from either initializer are reported through ClsException and not
            // rethrown, so the form is still constructed and can be shown.
            try
            {
              InitializeComponent();
              InitializeDesignComponent();
            }
            catch (System.Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, ".ctor");
            }
        }
        
        #endregion "Costruttore form"
        #region "InitializeComponent"
        public void InitializeDesignComponent()
        {
  	        // The finally block restores the default cursor even when GetMsg throws.
  	        Cursor.Current = Cursors.WaitCursor;
            try
            {
                // If the lookup throws, the designer title set in InitializeComponent stays in
                // place.
                this.Text = GetMsg("A3FF4597-5BD4-4798-9742-8D95FE4577B7");//Soggetti emittenti
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion "InitializeComponent"
        #region "Metodi Private dgrofm"
        /// <summary>
        /// Rebuilds every data source from scratch. It runs on Load and again from Ripristina, so
        /// any edits not yet saved are discarded.
        /// </summary>
        private void LoadGriglia()
        {

          
            bEffettuateModifiche = false;

            // Items for the subject combo: Descrizione is shown and Codice is stored in the cell.
            // Codice is the enum name from ToString ("CP" or "TS"), the same form the validation
            // and save code compare against.
            DataTable dt = new DataTable();
            dt.Columns.Add("Descrizione", typeof(string));
            dt.Columns.Add("Codice", typeof(string));
            dt.Rows.Add(new object[] { "Cedente/Prestatore", TipoSoggettoEmittente.CP.ToString()});
            dt.Rows.Add(new object[] { "Terzo soggetto", TipoSoggettoEmittente.TS.ToString() });

            ((GridViewComboBoxColumn)grd.Columns["ddlSoggettoEmittente"]).DataSource=dt;

            // The designer set ValueMember to FE_Codice_Campo; here it becomes ID, so the rule
            // cell holds an ID. RowValidating therefore treats an empty value or "0" as no rule
            // chosen.
            var _with2 = (GridViewComboBoxColumn)grd.Columns["ddlCodiceCampo"];
            _with2.DisplayMember = "Descizione";
            _with2.ValueMember = "ID";
            _with2.DataSource = Cls_FE_Campi_Import.GetAllCollectionBySerie();

            // Replaces the field with a fresh collection. Each grid row's DataBoundItem is then
            // cast to Cls_FE_SoggettiEmittenti by SalvaRiga, EliminaRiga and CellBeginEdit.
            objCorrente = Cls_FE_SoggettiEmittenti.GetAllCollection();
            grd.DataSource = objCorrente;

        }
        /// <summary>
        /// Tries every row instead of stopping at the first failure, so rows that pass are written
        /// even when others fail. Messages use 1-based numbers: the row with Index 2 is reported as
        /// "Riga 3: …", one line each.
        /// </summary>
        private bool Salva()
        {
            radMenu.Focus();
            try
            {
                string strErrore = string.Empty;
                bool bErrori = false;
                string strMessaggio = "";
                foreach (GridViewRowInfo row in grd.MasterView.Rows)
                {
                    if (!this.SalvaRiga(row, out strErrore))
                    {
                        strMessaggio += "Riga " + (row.Index + 1).ToString() + ": " + strErrore + Environment.NewLine;
                        bErrori = true;
                    }
                }

                // After any failure the flag is forced on, so closing still asks for confirmation.
                // All row messages are shown together as a single warning.
                if (bErrori)
                {
                    bEffettuateModifiche = true;
                    ClsException.GestException(strMessaggio, enumErrorType.ATTENZIONE, "Salva");                
                    return false;
                }
                else
                {
                    bEffettuateModifiche = false;
                    return true;
                }
            }

            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "Salva");
                return false;
            }

        }
        /// <summary>
        /// Checks run in a fixed order: a missing bound item, then Valida, then a scan against all
        /// other rows, then insert or update. Returns false with the reason in strErrore.
        /// </summary>
        private bool SalvaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (row != null)
                {
                    // This local hides the objCorrente field, so the bound collection itself is
                    // never reassigned here.
                    Cls_FE_SoggettiEmittenti objCorrente = new Cls_FE_SoggettiEmittenti();
                    objCorrente = ((Cls_FE_SoggettiEmittenti)row.DataBoundItem);
                    if (objCorrente == null)
                    {
                        strErrore = clsErrori.GetErrorDescription(enumErrore.ERR_865, new string[] { });
                        return false;
                    }

                    // When Valida fails, control falls through to the final return false, keeping
                    // the message Valida wrote to strErrore.
                    if (objCorrente.Valida(false,out strErrore))
                    {

                        Cls_FE_SoggettiEmittenti objRow = new Cls_FE_SoggettiEmittenti();
                        // Each row is compared with every other row, so a full Salva does n×(n−1)
                        // comparisons.
                        foreach (GridViewRowInfo rowinfo in grd.MasterView.Rows)
                        {
                            if (!rowinfo.Equals(row))
                            {
                                objRow = (Cls_FE_SoggettiEmittenti)rowinfo.DataBoundItem;

                                // A duplicate is the same type with an equal VAT number. Two CP
                                // rows whose VAT values compare equal, for instance both null, are
                                // therefore reported here with ERR_946 before the single-CP check
                                // below is reached.
                                if (objRow.SoggettoEmittente == objCorrente.SoggettoEmittente && objRow.PartitaIva == objCorrente.PartitaIva)
                                {
                                    strErrore = clsErrori.GetErrorDescription(enumErrore.ERR_946, new string[] { });
                                    return false;

                                }
                                //il soggetto cedente/prestatore può essere uno solo
                                if (objCorrente.SoggettoEmittente==TipoSoggettoEmittente.CP.ToString())
                                {
                                    if (objRow.SoggettoEmittente == TipoSoggettoEmittente.CP.ToString())
                                    {
                                        strErrore = clsErrori.GetErrorDescription(enumErrore.ERR_1212, new string[] { });
                                        return false;

                                    }
                                    
                                }
                            }
                        }

                        // IsNew chooses between insert and update. Clearing it after a successful
                        // insert makes the next Salva update the row instead of inserting it
                        // again. On a failed insert, the message from Insert is replaced by the
                        // ERR_1213 description.
                        if (objCorrente.IsNew)
                        {
                            if(objCorrente.Insert(ref strErrore))
                            {
                                objCorrente.IsNew = false;
                                return true;
                            }
                            else
                            {
                                strErrore = clsErrori.GetErrorDescription(enumErrore.ERR_1213, new string[] { });
                                return false;
                            }

                        }
                        else
                        {

                            // The result and message from Update are passed back unchanged.
                            return objCorrente.Update(ref strErrore);
                        }
                    }
                   
                }
                // Reached for a null row or when Valida rejects the object.
                return false;
            }
            catch (Exception esp)
            {
                // The exception text becomes the row's message, which the caller shows.
                strErrore = esp.ToString();
                return false;
            }
        }
        /// <summary>
        /// A new row is only removed from the grid. A stored row is deleted from storage first and
        /// removed from the grid only when Delete succeeds. The method returns true whenever no
        /// exception occurs, including when Delete returns false, so the caller shows ERR_1218 only
        /// after an exception.
        /// </summary>
        private bool EliminaRiga(GridViewRowInfo row, out string strErrore)
        {
            strErrore = string.Empty;
            try
            {
                if (row != null)
                {

                      Cls_FE_SoggettiEmittenti objCorrente = ((Cls_FE_SoggettiEmittenti)row.DataBoundItem);
                    if (objCorrente != null)
                    {
                        if (objCorrente.IsNew)
                        {
                            row.Delete();
                        }
                        else
                        {
                            if (objCorrente.Delete(ref strErrore))
                            {
                                row.Delete();
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception esp)
            {
                strErrore = esp.ToString();
                return false;
            }

        }
        #endregion "Metodi private"
        #region "Dichiaro gli ulteriori eventi da collegare"
        /// <summary>
        /// The grid is filled before the size is restored. If a saved size exists for this login
        /// and key, the form is re-centred, because the new size shifts it away from the
        /// CenterScreen start position.
        /// </summary>
        private void frm_FE_SoggettiEmittenti_Load(object sender, System.EventArgs e)
        {
            try
            {
                LoadGriglia();
                // effettuo il ripristino della dimensione della finestra

                int intWidth, intHeight;

                if (rec.GetRecent(ClsFramework.Login, "FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE", out intWidth, out intHeight))
                {
                    this.Width = intWidth;

                    this.Height = intHeight;


                    this.CenterToScreen();
                }
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "frm_FE_SoggettiEmittenti_Load");
            }
        }
        private void frm_FE_SoggettiEmittenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Uses the same key as Load, so the next opening restores this size. A failure here is
            // reported only at INFORMAZIONE level.
            try
            {
                // effettuo la memorizzazione della dimensione della finestra
                rec.SetRecent(ClsFramework.Login, "FORM_FE_SOGGETTIEMITTENTI_FATTURE_ELETTRONICHE", this.Width, this.Height);
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.INFORMAZIONE , "frm_FE_SoggettiEmittenti_FormClosed");
            }
        }
        /// <summary>
        /// The user is asked only when the flag is set, and answering No cancels the close. If
        /// anything throws, the close goes ahead.
        /// </summary>
        private void frm_frm_FE_SoggettiEmittenti_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                if (bEffettuateModifiche)
                {
                    if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_177, new string[] { }) == DialogResultBF.No)
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.INFORMAZIONE, "frm_frm_FE_SoggettiEmittenti_FormClosing");
            }
        }
        
        /// <summary>
        /// Depends on the designer's column order: Cells[0] is the subject and Cells[1] is the VAT
        /// number. A failure cancels the edit and puts the message in the row's ErrorText.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            bool bErrore = false;
            string strErrore = "";

            try
            {
                if (e.Column != null)
                {

                    if (e.Column.Name.ToLower() == "partitaiva")
                    {

                        //partita iva obbligatoria se il soggetto è diverso da CC

                        if (e.Row.Cells[0].Value != null)
                        {
                            // While the VAT cell is being edited, Cells[0] holds the row's current
                            // subject. Example: the subject is CP and the user types "123", so the
                            // edit is cancelled with the CP message.
                            if (e.Row.Cells[0].Value.ToString() == TipoSoggettoEmittente.CP.ToString())
                            {
                                if (e.Value != null)
                                {
                                    if (e.Value.ToString().Trim() != "")
                                    {
                                        strErrore = "La Partita iva non deve essere valorizzata per il soggetto cedente\\prestatore!";
                                        bErrore = true;
                                    }
                                }
                            }
                        }

                        if (e.Row.Cells[0].Value != null)
                        {
                            // For TS, a VAT value that is null, empty or only spaces is rejected.
                            if (e.Row.Cells[0].Value.ToString() == TipoSoggettoEmittente.TS.ToString())
                            {
                                if (e.Value == null || e.Value.ToString().Trim()=="")
                                {
                                    strErrore = "La Partita iva è obbligatoria in caso di Terzo soggetto!";
                                    bErrore = true;
                                }                                
                            }
                        }
                        
                    }
                    else if (e.Column.Name.ToLower() == "ddlsoggettoemittente")
                    {
                        if(e.Value!=null)
                        {
                            if (e.Value.ToString() == TipoSoggettoEmittente.CP.ToString())
                            {
                                if (e.Row.Cells[1].Value != null)
                                {
                                    if (e.Row.Cells[1].Value.ToString().Trim() != "")
                                    {
                                        // Choosing CP empties the VAT cell at once, so the row
                                        // then passes the CP rule in RowValidating.
                                        e.Row.Cells[1].Value = "";
                                    }
                                }
                            }
                        }
                    }

                }                
                
                // With no error, strErrore is empty, which also clears any earlier row error text.
                e.Cancel = bErrore;
                e.Row.ErrorText = strErrore;

                // The flag is set when the trimmed text changes or a value appears where there was
                // none. Clearing a cell to null does not set it.
                if (e.OldValue != null && e.Value != null && e.OldValue.ToString().Trim() != e.Value.ToString().Trim())
                {
                    bEffettuateModifiche = true;
                }

                if (e.OldValue == null && e.Value != null)
                {
                    bEffettuateModifiche = true;
                }
            }
            catch (System.Exception)
            {

            }

        }
        /// <summary>
        /// A saved row's subject type cannot be edited; only new rows, or rows with no bound item,
        /// can change it. Exceptions are swallowed and the edit goes ahead.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {

                Cls_FE_SoggettiEmittenti objCorrente = new Cls_FE_SoggettiEmittenti(this);
                if (e.Row.DataBoundItem != null)
                {
                    objCorrente = (Cls_FE_SoggettiEmittenti)e.Row.DataBoundItem;
                }
                else
                {
                    objCorrente = null;
                }


                if (e.Column.Name.Trim().ToLower() == "ddlsoggettoemittente")
                {
                    if (objCorrente != null && !objCorrente.IsNew)
                    {
                        e.Cancel = true;
                    }

                }

            }
            catch (Exception)
            {
            }

        }

        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            //il campo P.I. va messo a null se alla fine si tratta del soggetto CC
            if (e.Column.Name.Trim().ToLower() == "SoggettoEmittente" && e.Column.ToString().ToUpper()=="CC" )
            {
                if (grd.CurrentRow.DataBoundItem != null)
                {
                    ((Cls_FE_SoggettiEmittenti)grd.CurrentRow.DataBoundItem).PartitaIva = null;
                }
            }
        }
        /// <summary>
        /// Skips the grid's new-row placeholder. The checks run in order: subject present, then the
        /// CP/TS VAT rule, then the rule code only when nothing failed earlier, so at most one
        /// message is shown.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            bool bErrore = false;
            string strErrore = "";

            if(e.Row ==null || e.Row.RowElementType.Name.ToLower() == "gridnewrowelement")
            {
                return;
            }

            // Convert.ToString turns a null cell into an empty string, so IsNullOrEmpty covers
            // both null and empty cells.
            string strGrdSoggettoEmittente = Convert.ToString(e.Row.Cells["ddlsoggettoemittente"].Value);
            string strGrdPartitaIva = Convert.ToString(e.Row.Cells["PartitaIva"].Value);
            string strRegolaCheck = Convert.ToString(e.Row.Cells["ddlCodiceCampo"].Value);



            if (string.IsNullOrEmpty(strGrdSoggettoEmittente))
            {
                strErrore = "Il soggetto è obbligatorio!";
                bErrore = true;
            }
            else
            {
                if (strGrdSoggettoEmittente == TipoSoggettoEmittente.CP.ToString())
                {
                    if (!string.IsNullOrEmpty(strGrdPartitaIva))
                    {
                        strErrore = "La Partita iva non deve essere valorizzata per il soggetto cedente\\prestatore!";
                        bErrore = true;
                    }
                }
                else if (strGrdSoggettoEmittente == TipoSoggettoEmittente.TS.ToString())
                {
                    if (string.IsNullOrEmpty(strGrdPartitaIva))
                    {
                        strErrore = "La Partita iva è obbligatoria in caso di Terzo soggetto!";
                        bErrore = true;
                    }

                }

                // An empty value or "0" both count as no rule chosen.
                if(!bErrore && (string.IsNullOrEmpty(strRegolaCheck) || strRegolaCheck=="0"))
                {
                    strErrore = "La regola è obbligatoria!";
                    bErrore = true;
                }

            }

            e.Cancel = bErrore;
            e.Row.ErrorText = strErrore;


        }
        #endregion "Dichiaro gli ulteriori eventi da collegare" 
        #region "Button click event"
        private void btnEsci_Click(object sender, System.EventArgs e)
        {
            // Close raises FormClosing, which asks for confirmation when there are unsaved
            // changes.
            this.Close();
        }
        private void btnSalva_Click(object sender, EventArgs e)
        {
            // The result is ignored here; Salva has already shown any errors.
            Salva();
        }
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
                // The form closes only when every row saved without error.
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "btnSalvaEsci_Click");
            }
        } 
        private void btnNuovaRiga_Click(object sender, System.EventArgs e)
        {
            try
            {
                // After the grid is positioned on the last row, editing starts on the subject
                // cell, which CellBeginEdit allows only on new rows.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);                
                grd.CurrentRow.Cells[0].BeginEdit();               
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "btnNuovaRiga_Click");
            }
        }
        private void btnRipristina_Click(object sender, System.EventArgs e)
        {
            // Answering No keeps the current edits; otherwise everything is reloaded and unsaved
            // changes are lost.
            if (ClsMessaggioCustom.showOptionSiNo(enumErrore.ERR_1216, new string[] { }) == DialogResultBF.No)
            {
                return;
            }

            LoadGriglia();
        }
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            try
            {
                string strErrore = string.Empty;
                // Saves only the current row and reports the outcome with ERR_700 or ERR_719,
                // without showing the detailed strErrore.
                if (SalvaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsException.GestException(enumErrore.ERR_700, enumErrorType.ATTENZIONE);
                }
                else
                {
                    ClsException.GestException(enumErrore.ERR_719, enumErrorType.ERRORE);
                }
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "btnSalvaRiga_Click");
            }
        }
        private void btnElimina_Click(object sender, System.EventArgs e)
        {
            try
            {
                string strErrore = string.Empty;
                // Acts only on the current row.
                if (!EliminaRiga(grd.MasterView.CurrentRow, out strErrore))
                {
                    ClsException.GestException(enumErrore.ERR_1218, enumErrorType.ERRORE);
                }
            }
            catch (Exception esp)
            {
                ClsException.GestException(esp.ToString(), enumErrorType.ERRORE, "btnElimina_Click");
            }
        } 
        #endregion "Button click event"
    }
}

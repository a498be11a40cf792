/*
 * Lets the user map six document fields of a ClsFE_Entity (serie, client business name, client,
 * type, number, date) onto field numbers of its category. On load the category rows from
 * ClsCategoria.GetByCodice are bound to the drop-downs, which show Descrizione and use NumCampo as
 * the value; the date drop-down is limited to rows of type D. The current mappings are then
 * preselected. Salva parses the selections into currentOri and closes, Annulla reselects the
 * values held in currentOri, and Chiudi closes without writing anything. currentOri is the shared
 * state: Load and SelectValue read it, and only the save handler writes it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;

using Lanveren.BusinessObject.Utilities.Utility;
using Lanveren.BusinessObject.Utilities;
using Lanveren.BusinessObject.GestoreFramework;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Form per la mappatura di una categoria
    /// </summary>
    public partial class frm_DataEntryDettaglio : VELTADEX_RadForm
    {
        #region Private Field

        /// <summary>
        /// Entity being edited. It starts as an empty instance and the parameterized constructor
        /// replaces it; its CodCategoria selects which category rows fill the drop-downs.
        /// </summary>
        private ClsFE_Entity currentOri = new ClsFE_Entity();

        #endregion

        #region Constructor

        /// <summary>
        /// Costruttore di default
        /// </summary>
        public frm_DataEntryDettaglio()
        {
            InitializeComponent();
            // Must run after InitializeComponent, because it sets the text of labels that
            // InitializeComponent creates.
            InitializeDesignComponent();
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="c">
        /// Il documento corrente
        /// </param>
        public frm_DataEntryDettaglio(ClsFE_Entity c)
        {
            InitializeComponent();
            InitializeDesignComponent();
            // Assigned after label setup, which does not read it; it must be set before Load runs,
            // because Load queries by its CodCategoria.
            currentOri = c;
        }
        
        #endregion

        /// <summary>
        /// Metodo che permette di inizializzare le label attraverso il 
        /// dizionario
        /// </summary>
        public void InitializeDesignComponent()
        {
            // Any exception from a dictionary lookup is logged rather than thrown, so the form
            // still opens with the designer label texts; the finally block always restores the
            // cursor.
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                this.Text = GetMsg("D7E53960-8440-451C-9805-BEBC4221EC0F");

                this.radLabel1.Text = GetMsg("B28D0039-9161-4030-90D4-B65B4A7FCACA");
                this.radLabel2.Text = GetMsg("0D85CDE4-E56E-471A-988F-B035F05F5E06");
                this.radLabel3.Text = GetMsg("7EE97AC2-AED1-416D-9FD5-CC1BD9C1470E");
                this.radLabel4.Text = GetMsg("4ED29D2D-3881-4B55-B99F-A7B33BA291C9");
                this.radLabel5.Text = GetMsg("FE386EFE-566E-4D59-BFCE-13DEDB4DC8DC");
                this.radLabel6.Text = GetMsg("731BDC64-30B4-402D-8535-9D201B6BDBBB");
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore.ToString(),
                                    enumErrorType.ERRORE, "InitializeDesignComponent");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Metodo che esegue la copia del documento
        /// </summary>
        private void LoadDoc(ClsFE_Entity objDest, ClsFE_Entity objOri)
        {
            // Copies only the six field-number mappings from objOri to objDest; CodCategoria and
            // any other members are left unchanged.
            objDest.NumCampoDocCliente = objOri.NumCampoDocCliente;
            objDest.NumCampoDocClienteRagioneSociale = objOri.NumCampoDocClienteRagioneSociale;
            objDest.NumCampoDocData = objOri.NumCampoDocData;
            objDest.NumCampoDocNum = objOri.NumCampoDocNum;
            objDest.NumCampoDocSerie = objOri.NumCampoDocSerie;
            objDest.NumCampoDocTipo = objOri.NumCampoDocTipo;
        }


        #region Eventi di form

        private void frm_DataEntryDettaglio_Load(object sender, EventArgs e)
        {
            // Load fetches the category rows here and again inside each loadcombo call, so each
            // drop-down gets its own list from its own GetByCodice call.
            ClsCategoria cCat = new ClsCategoria(null);

            //Prelavo le info della categoria selezionata nella passata schermata
            List<CorpoCategoria> listaDati = cCat.GetByCodice(currentOri.CodCategoria);

            loadcombo(cCat, ddlNumCampoDocClienteRagioneSociale);
            loadcombo(cCat, ddlNumCampoDocNum);
            loadcombo(cCat, ddlNumCampoDocSerie);
            loadcombo(cCat, ddlNumCampoDocTipo);
            loadcombo(cCat, ddlNumCampoDocCliente);

            List<CorpoCategoria> listaTemp = new List<CorpoCategoria>();
            foreach (CorpoCategoria corCat in listaDati)
            {
                // The comparison ignores case, so rows typed "d" or "D" are kept for the date
                // drop-down; rows of every other type are offered only in the other five
                // drop-downs.
                if(corCat.Tipo.ToUpper().Equals("D"))
                {
                    listaTemp.Add(corCat);
                }
            }

            // caricamento quello di interesse
            ddlNumCampoDocData.DisplayMember = "Descrizione";
            ddlNumCampoDocData.ValueMember = "NumCampo";
            ddlNumCampoDocData.DataSource = listaTemp;
            // An empty item with an empty value gives the user a "no mapping" choice; when saved,
            // its value fails the integer parse and the field becomes null.
            ddlNumCampoDocData.Items.Add(new RadListDataItem("", ""));

            // Runs after every drop-down is bound, so the stored NumCampo values can match
            // existing items.
            SelectValue();
        }
        
        private void loadcombo(ClsCategoria c, Telerik.WinControls.UI.RadDropDownList ddl)
        {
            // Binds one drop-down to every row of the current category, with no filter on Tipo,
            // and then appends the empty choice.
            List<CorpoCategoria> lstCorpoCat = c.GetByCodice(currentOri.CodCategoria);            
            
            ddl.DisplayMember = "Descrizione";
            ddl.ValueMember = "NumCampo";
            ddl.DataSource = lstCorpoCat;
            ddl.Items.Add(new RadListDataItem("",""));        
            
        }

        /// <summary>
        /// Permette l'uscita dal form
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                // Closes without touching currentOri, so any unsaved selections are discarded.
                this.Close();
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore, enumErrorType.ERRORE, "btnEsci_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            // Reused as the out target for every parse; each field reads it only when its own
            // TryParse succeeds.
            int numValore = 0;
            try
            {
                // Each field is first cleared to null and set only when the selection parses as an
                // int. Example: SelectedValue 3 gives "3" and then 3, while the empty item gives
                // "", which fails the parse and leaves null.
                currentOri.NumCampoDocData = null;
                if (this.ddlNumCampoDocData.SelectedValue != null && int.TryParse(this.ddlNumCampoDocData.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocData = numValore;
                }

                currentOri.NumCampoDocNum = null;
                if (this.ddlNumCampoDocNum.SelectedValue != null && int.TryParse(this.ddlNumCampoDocNum.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocNum = numValore;
                }

                currentOri.NumCampoDocSerie = null;
                if (this.ddlNumCampoDocSerie.SelectedValue != null && int.TryParse(this.ddlNumCampoDocSerie.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocSerie = numValore;
                }

                currentOri.NumCampoDocClienteRagioneSociale = null;
                if (this.ddlNumCampoDocClienteRagioneSociale.SelectedValue != null && int.TryParse(this.ddlNumCampoDocClienteRagioneSociale.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocClienteRagioneSociale = numValore;
                }

                currentOri.NumCampoDocCliente = null;
                if (this.ddlNumCampoDocCliente.SelectedValue != null && int.TryParse(this.ddlNumCampoDocCliente.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocCliente = numValore;
                }

                currentOri.NumCampoDocTipo = null;
                if (this.ddlNumCampoDocTipo.SelectedValue != null && int.TryParse(this.ddlNumCampoDocTipo.SelectedValue.ToString(), out numValore))
                {
                    currentOri.NumCampoDocTipo = numValore;
                }

                // Reached only after all six fields are written. If an exception occurs, the error
                // is logged and the form stays open, with any fields already assigned keeping
                // their new values.
                this.Close();
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore, enumErrorType.ERRORE, "btnSalvaEsci_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Restores the selections from currentOri, which is either the value passed in or,
                // after a save, the value just saved.
                this.SelectValue();
            }
            catch (Exception errore)
            {
                ClsException.GestException(errore, enumErrorType.ERRORE, "btnRipristina_Click");
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Metodo che permette di riporta i valori iniziali alle combo
        /// </summary>
        private void SelectValue()
        {
            // Only the date drop-down maps a null value to the empty item explicitly; the other
            // five assign their nullable value directly.
            if (currentOri.NumCampoDocData != null)
            {
                this.ddlNumCampoDocData.SelectedValue = currentOri.NumCampoDocData;
            }
            else
            {
                this.ddlNumCampoDocData.SelectedValue = "";
            }

            this.ddlNumCampoDocClienteRagioneSociale.SelectedValue = currentOri.NumCampoDocClienteRagioneSociale;
            this.ddlNumCampoDocNum.SelectedValue = currentOri.NumCampoDocNum;
            this.ddlNumCampoDocSerie.SelectedValue = currentOri.NumCampoDocSerie;
            this.ddlNumCampoDocTipo.SelectedValue = currentOri.NumCampoDocTipo;
            this.ddlNumCampoDocCliente.SelectedValue = currentOri.NumCampoDocCliente;
        }

        #endregion
    }
}
